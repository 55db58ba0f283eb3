' Fills five form-level sets in turn: the company row (dsCname), the GRN header joined to its MIN
' records (ds), item lines for the inspections checked in CheckedListBox1 (dset), the tax field
' layout for the commodity in cmbcomd at the date in mtbgrndate (dsetV), and fourteen tax percent
' and amount pairs stored on the GRN (dsetVatDet). Every query runs before any HTML is written.
' The page is then written top to bottom: heading, item table, item total, tax lines, stored
' totals and signatures. The form-level adp, cn, cmd, dr, sql, hfqry1 and Pline are shared with
' the rest of the form and overwritten here.
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes the goods received note for the entry in txtcode to C:\Temp1\GRN1.html, then shows it
    ''' in FrmBrowser. It stops without output when no list item is checked, when the commodity name
    ''' is not found, or when no item rows match. Any exception is shown as a message box.
    ''' </summary>
    Sub PrintPreviewHtml()
        ' This is declared outside the Try so the Finally can close the file on every exit. It
        ' stays Nothing if the constructor itself throws.
        Dim objWriter As System.IO.StreamWriter = Nothing
        Try
            Dim q As Integer
            Dim y As Integer
            Dim str As String
            Dim grndt As String
            Dim billdt As String
            Dim gentdt As String
            ' totalrecord keeps counting across a page break, while Pline is set back to 7 there.
            Dim totalrecord As Integer = 0
            ' Pline is not local. It is cleared here and again at the end, so each print counts
            ' lines from zero.
            Pline = 0
            ' A break can only happen once, at the last item, so the Contd... line always shows
            ' page 1.
            Dim pgno As Integer = 1
            Dim pagecount As Integer = 50
            Dim msg(pagecount) As String
            ' Creating the writer creates or truncates the file at once, so any exit below leaves
            ' it without a report. A missing C:\Temp1 folder throws here and ends in the Catch
            ' message.
            objWriter = New System.IO.StreamWriter("C:\Temp1\GRN1.html")

            ' The company row is picked by branchno passed as it is, while the header query passes
            ' the same value as text.
            adp = New SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@CmpNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@CmpNo", branchno)
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")

            ' This returns one row per GRN line, joined through inspection to the MIN, so one GRN
            ' can give several rows. Header fields are read from row 0, while the MIN numbers loop
            ' over every row. The ItemArray indices used below follow this select list (0 Series
            ' through 14 GetEntDt), so any reorder shifts them all.
            sql = "SELECT TrnGRN.Series, TrnGRN.CdGRNNo, TrnGRN.GRNDt, TrnGRN.BillNo, TrnGRN.BillDt, MstLedger.LedNmE AS PartyName, " & _
                  "TrnGRN.TotAmt, TrnGRN.PassingAmt, TrnMIN.Series AS minser, TrnMIN.CdMINNo, TrnMIN.MINDt,TrnGRN.GrnHead,TrnGRN.BillAmt,TrnMin.GetEntNo,TrnMin.GetEntDt " & _
                  "FROM TrnGRN INNER JOIN MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed INNER JOIN TrnGRNL ON TrnGRN.EntNo = TrnGRNL.EntNo INNER JOIN " & _
                  "TrnInspection ON TrnGRNL.ICENTNo = TrnInspection.EntNo INNER JOIN TrnMIN ON TrnInspection.MinEntNo = TrnMIN.EntNo WHERE " & _
                  "TrnGRN.IsEditDel = 'C' And TrnInspection.IsEditDel='C' AND TrnGRN.Branchno = @Branchno AND TrnGRN.EntNo = @EntNo"

            ' The tax pair query uses this same txtcode entry, so both describe one GRN. The item
            ' lines are chosen by the checked list instead.
            adp = New SqlDataAdapter(sql, cn)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno.ToString)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcode.Text)
            ds.Reset()
            adp.Fill(ds, "TrnGRN")
            Dim i As Integer
            ' i is the number of items in the list. Both placeholder loops walk positions 0 to i -
            ' 1 and read the check state of each.
            i = CheckedListBox1.Items.Count.ToString
            Dim intsel As Integer
            ' intsel counts only the checked items and decides whether the print goes on.
            intsel = CheckedListBox1.CheckedItems.Count.ToString
            ' Both queries above have already run by this point. With nothing checked, the IN
            ' lists built below would have no entries, so the print stops here.
            If intsel = 0 Then
                MsgBox("Please Checked Atleast One Indent No.", MsgBoxStyle.OkOnly, MsgTitle)
                ' Focus sends the user back to the list so an item can be checked before printing
                ' again.
                CheckedListBox1.Focus()
                Exit Sub
            End If

            Dim filstr As String
            Dim filter As Integer = 0
            Dim filter1 As Integer = 0
            Dim pp As Integer = 0
            Dim str1 As String
            ' hfqry1 is cleared here, so the first test always takes the "where" text. Both
            ' branches build the same string either way.
            hfqry1 = ""
            ' icParams gathers the @ic and @ser parameters from both loops, and all of them are
            ' later added to the item query's command.
            Dim icParams As New List(Of SqlParameter)

            If hfqry1 = "" Then
                ' The leading spaces keep the clause apart from the join text it is appended to in
                ' the item query.
                filstr = "  where dbo.TrnInspection.CdICNo in("
            Else
                filstr = "  where dbo.TrnInspection.CdICNo in("
            End If
            Dim fil As String
            Dim fil1 As String
            ' v is the list position, so placeholder numbers follow positions rather than a
            ' running count. Checked items at positions 0 and 3 give @ic0 and @ic3.
            For v As Integer = 0 To i - 1
                If v <= i Then
                    If CheckedListBox1.GetItemChecked(v) = True Then
                        ' str holds the display text of the item, read as series, a space, then
                        ' number.
                        str = CheckedListBox1.Items(v).ToString
                        ' Each list item is read as "series number" split on a single space: b(0)
                        ' is the series and b(1) the number. An item text with no space makes b(1)
                        ' throw, and the print ends in the Catch message.
                        Dim b() As String = str.Split(" ")
                        ' Only the text after the first space is taken. A third part after another
                        ' space is ignored, and two spaces in a row leave b(1) empty.
                        fil = b(1)
                        If hfqry1 = "" Then
                            ' Placeholder names use the list index, so they stay unique and match
                            ' the parameters added to icParams. Each number is tied to its own
                            ' series, whose @ser parameter the series loop below adds.
                            filstr = filstr & "CASE WHEN dbo.TrnInspection.ICSeries = @ser" & v & " THEN @ic" & v & " END,"
                        Else
                            filstr = filstr & "CASE WHEN dbo.TrnInspection.ICSeries = @ser" & v & " THEN @ic" & v & " END,"
                        End If
                        ' The number is stored as trimmed text under the same index as its
                        ' placeholder.
                        icParams.Add(New SqlParameter("@ic" & v, Trim(fil)))
                    End If
                End If
            Next

            If CheckedListBox1.CheckedItems.Count > 0 Then
                ' Drops the trailing comma and closes the list with " )". The count
                ' check above ensures at least one placeholder exists, so there is always a comma
                ' to drop.
                filstr = Microsoft.VisualBasic.Left(filstr, Microsoft.VisualBasic.Len(filstr) - 1)
                filstr = filstr & " )"
                ' hfqry1 was cleared above, so it now equals filstr. For "A 12" at position 0 and
                ' "B 7" at position 2, it reads "  where dbo.TrnInspection.CdICNo in(CASE WHEN
                ' dbo.TrnInspection.ICSeries = @ser0 THEN @ic0 END,CASE WHEN
                ' dbo.TrnInspection.ICSeries = @ser2 THEN @ic2 END )". A CASE whose series does
                ' not match yields NULL, which never matches in an IN list. An inspection
                ' therefore passes only when its number and its series come from the same checked
                ' item.
                hfqry1 = hfqry1 & filstr
            End If

            ' hfqry1 now holds the CdICNo clause, so the series list is joined with AND. The two
            ' lists share the list index, and each number above is already tied to its own series.
            If hfqry1 = "" Then
                filstr = "  where dbo.TrnInspection.ICSeries in("
            Else
                filstr = "  AND dbo.TrnInspection.ICSeries in("
            End If
            ' This walks the same positions as the first loop, so each @serN named here is the one
            ' the CASE test for @icN refers to.
            For v1 As Integer = 0 To i - 1
                If v1 <= i Then
                    If CheckedListBox1.GetItemChecked(v1) = True Then
                        str = CheckedListBox1.Items(v1).ToString
                        Dim b() As String = str.Split(" ")
                        ' b(0) is the text before the first space, the series of the item.
                        fil = b(0)
                        If hfqry1 = "" Then
                            filstr = filstr & "@ser" & v1 & ","
                        Else
                            filstr = filstr & "@ser" & v1 & ","
                        End If
                        ' Each @serN is added once and serves both its CASE test and this IN list.
                        icParams.Add(New SqlParameter("@ser" & v1, Trim(fil)))
                    End If
                End If
            Next

            If CheckedListBox1.CheckedItems.Count > 0 Then
                ' This is the same trim-and-close step as for the number list, now applied to the
                ' series list.
                filstr = Microsoft.VisualBasic.Left(filstr, Microsoft.VisualBasic.Len(filstr) - 1)
                filstr = filstr & " )"
                ' Continuing the example, hfqry1 now ends with "  AND dbo.TrnInspection.ICSeries
                ' in(@ser0,@ser2 )", and the whole text is spliced in after the last join of the
                ' item query.
                hfqry1 = hfqry1 & filstr
            End If


            ' hfqry1 supplies the WHERE keyword, so it must start with " where", and the fixed
            ' conditions after it begin with AND. Rows come in AutoNo order, so the printed serial
            ' follows the MIN line order. The LEFT join keeps lines that have no matching PO line.
            ' The indices read later are 2 ItemNo, 3 ItemNmE, 4 ChlnQty, 5 RecdQty, 6 Approvedqty,
            ' 7 Rate, 14 Amount and 19 Unit.
            sql = "SELECT TrnInspection.ICSeries, TrnInspection.CdICNo, MstItm.ItemNo, MstItm.ItemNmE, TrnMINL.ChlnQty, " & _
                      "TrnMINL.RecdQty, TrnMINL.Approvedqty, TrnMINL.Rate, TrnMINL.DisPer, TrnMINL.DisAmt, TrnMINL.VatPer, " & _
                      "TrnMINL.VatAmt, TrnMINL.AVatPer, TrnMINL.AVatAmt, TrnMINL.Amount, TrnInspection.EntNo AS TrninspEntNo, " & _
                      "MstItm.CdItem, TrnPOL.Rate AS PORate, TrnMINL.AutoNo, MstItm.Unit " & _
                      "FROM TrnInspection INNER JOIN TrnMINL ON TrnInspection.MinEntNo = TrnMINL.EntNo INNER JOIN " & _
                      "MstItm ON TrnMINL.CdItem = MstItm.CdItem INNER JOIN MstGen ON TrnMINL.CdUnit = MstGen.MstID LEFT " & _
                      "OUTER JOIN TrnPOL ON (TrnMINL.CdItem = TrnPOL.CdItem AND TrnPOL.Entno=TrnMinL.POEntNo)" & _
                hfqry1 & " AND TrnMINL.ISEDITDEL='C' AND (TrnInspection.IsEditDel = 'C') AND (MstGen.MstName = 'UNIT') AND (TrnInspection.Branch =@Branch) ORDER BY TrnMINL.AutoNo"

            ' Item lines are selected by the checked inspections and the branch alone, not by
            ' txtcode, so the table shows whatever those inspections hold. The inner join to
            ' MstGen also drops any line whose CdUnit has no MstGen row named 'UNIT'.
            adp = New SqlDataAdapter(sql, cn)
            ' These SqlParameter objects belong to this command alone. A parameter already held by
            ' another command's collection cannot be added again, which is why icParams is rebuilt
            ' on every call.
            For Each prm As SqlParameter In icParams
                ' SqlClient binds parameters by name, so the order they are added in does not
                ' matter.
                adp.SelectCommand.Parameters.Add(prm)
            Next
            ' @Branch is compared with TrnInspection.Branch and passed as text.
            adp.SelectCommand.Parameters.AddWithValue("@Branch", branchno.ToString)
            dset.Reset()
            ' Reset clears tables and schema left from the last call, so the column positions come
            ' from this select alone.
            adp.Fill(dset, "TrnMINL")

            ' Fill opens and closes a closed connection by itself, but ExecuteReader needs cn
            ' open. That is why the connection is explicitly closed and reopened around the
            ' command.
            cn.Close()
            cn.Open()
            Dim CDC As String = "select mstid from mstgen where MStName = 'COMMODITY' and name = @name Order by Mstid "
            ' The commodity is looked up by matching cmbcomd.Text against MstGen.name among
            ' COMMODITY rows.
            cmd = New SqlCommand(CDC, cn)
            cmd.Parameters.AddWithValue("@name", cmbcomd.Text)
            cn.Close()
            cn.Open()
            ' dr stays open on cn until the connection is closed below.
            dr = cmd.ExecuteReader
            Dim CDC1 As Integer
            ' Only the first MstID in MstID order is used. If no commodity matches cmbcomd, the
            ' method leaves silently, and GetInt32 needs an int column.
            If dr.Read Then
                CDC1 = dr.GetInt32(0)
            Else : dr.Close() : cn.Close() : Exit Sub
            End If
            ' Closing cn also ends the reader's use of it. The tax query below relies on Fill to
            ' open the connection again.
            cn.Close()


            ' effdt carries the GRN date as text for @Effdt. Convert.ToDateTime reads mtbgrndate
            ' with the current culture, so a partly filled box throws and ends in the Catch.
            Dim effdt As String
            ' An unfilled date box reads as "/  /" once trimmed, and in that case effdt is passed
            ' as an empty string.
            If mtbgrndate.Text.Trim() = "/  /" Then
                effdt = ""
            Else
                ' The month is written as a name, so the text does not depend on day and month
                ' order.
                effdt = Convert.ToString(Format(Convert.ToDateTime(mtbgrndate.Text), "dd/MMM/yyyy"))
            End If

            Dim SQLSTR As String
            ' Picks the newest MstComTax entry for this commodity whose Effdt is on or before the
            ' GRN date, then lists its tax fields in DOrder. MstTaxFeild.* expands in table order,
            ' so the ItemArray(2), (3) and (6) reads below shift if that table gains or loses a
            ' column.
            SQLSTR = " SELECT MstTaxFeild.*, MstTaxFeildM.TaxName1 AS tname,MstTaxFeildM.Taxper1 AS ReportString " & _
                " FROM MstTaxFeild INNER JOIN MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno " & _
                " WHERE MstTaxFeild.EntNo =  (SELECT TOP 1 Entno FROM MstComTax WHERE Mstid = @Mstid " & _
                " AND Effdt <= @Effdt ORDER BY EffDt DESC )  ORDER BY MstTaxFeild.DOrder "

            adp = New SqlDataAdapter(SQLSTR, cn)
            ' The commodity id goes in as text. The TOP 1 subquery yields at most one entry, so
            ' dsetV holds the fields of one MstComTax entry or none. When there is none, the tax
            ' section prints only its heading.
            adp.SelectCommand.Parameters.AddWithValue("@Mstid", Convert.ToString(CDC1))
            adp.SelectCommand.Parameters.AddWithValue("@Effdt", effdt)
            dsetV.Reset()
            ' Reset clears the previous commodity's fields first.
            adp.Fill(dsetV, "TrnV")
            ' The select order sets the Tax slots filled below. The k-th pair in this list
            ' (counting from 0) lands in Tax(2k) and Tax(2k+1). Reordering these columns changes
            ' which tax line shows which figures.
            adp = New SqlDataAdapter("SELECT Tp1, Ta1, Tp2, Ta2, Tp3, Ta3, Tp4, Ta4, Tp5, Ta5, Tp6, Ta6," & _
                                     "Tp7, Ta7, Tp8, Ta8, Tp9, Ta9, Tp10, Ta10, Tp11, Ta11, Tp12, Ta12, Tp13, Ta13, Tp14, Ta14 FROM dbo.TrnGRN A" & _
                                     " WHERE (EntNo = @EntNo) AND (Branchno = @Branchno) AND  (IsEditDel = 'C')", cn)
            ' The tax pairs come from the same entry and branch as the header, again limited to
            ' rows marked 'C'.
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcode.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno)
            dsetVatDet.Reset()
            ' Only row 0 of dsetVatDet is read, in the pair loop further down.
            adp.Fill(dsetVatDet, "VatDet")
            ' Only the item rows are checked for emptiness. The company, header and tax detail
            ' tables are read at row 0 without a check, and an empty one throws into the Catch.
            If dset.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data Found.")
                Exit Sub
            Else
                ' totrows lets the item loop recognise its last row, which is the only place a
                ' page break can happen.
                Dim totrows As Integer = dset.Tables(0).Rows.Count
                Dim totalpages As String = CStr(dset.Tables(0).Rows.Count + dsetVatDet.Tables(0).Rows.Count + pagecount) / 50
                If totalpages > 1 Then
                    Dim totpg As String = Mid(totalpages, 1, InStr(".", totalpages).ToString.Length)
                    ReDim msg(pagecount + dset.Tables(0).Rows.Count + ((CInt(totpg)) + 1) * 4)
                Else
                    ReDim msg(pagecount + dset.Tables(0).Rows.Count)
                End If
                ' In the style blocks, the p rule styles item and tax cells, h3 the column
                ' headings and h4 the tax heading. The lbl, digit and lblHead classes are set on
                ' cells further down.
                objWriter.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                objWriter.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"" >")
                objWriter.WriteLine("<head>")
                objWriter.WriteLine("<title>Goods Receive Note Report</title>")
                objWriter.WriteLine("<style type  = 'text/css'>")
                objWriter.WriteLine(" p{ ")
                objWriter.WriteLine(" font-family:Arial;")
                objWriter.WriteLine(" font-size:8pt;")
                objWriter.WriteLine(" margin-top: 1;")
                objWriter.WriteLine(" margin-bottom:1;")
                objWriter.WriteLine("}")
                objWriter.WriteLine("h3{")
                objWriter.WriteLine("font-family:Arial;")
                objWriter.WriteLine("font-size:8pt;")
                objWriter.WriteLine("Font-weight : bold;")
                objWriter.WriteLine("}")
                objWriter.WriteLine("h4{")
                objWriter.WriteLine("font-family:Arial;")
                objWriter.WriteLine("font-size:10pt;")
                objWriter.WriteLine("}")
                objWriter.WriteLine("</style>")
                objWriter.WriteLine("<style type  = 'text/css'>")
                objWriter.WriteLine(" .lbl{")
                objWriter.WriteLine(" font-family:Arial;")
                objWriter.WriteLine(" font-size:8pt; ")
                objWriter.WriteLine(" color :Blue ;")
                objWriter.WriteLine(" }")
                objWriter.WriteLine(" .digit{")
                objWriter.WriteLine(" font-family:Arial;")
                objWriter.WriteLine(" font-size:10pt; ")
                objWriter.WriteLine(" color :Blue ;")
                objWriter.WriteLine(" }")
                objWriter.WriteLine(" .Header{")
                objWriter.WriteLine(" font-family:Arial;")
                objWriter.WriteLine(" font-size:10pt; ")
                objWriter.WriteLine(" }")
                objWriter.WriteLine(" .lblHead{")
                objWriter.WriteLine(" font-family:Arial;")
                objWriter.WriteLine(" font-size:10pt; ")
                objWriter.WriteLine(" }")
                objWriter.WriteLine(" </style>")
                objWriter.WriteLine("</head>")
                objWriter.WriteLine("<body>")
                ' Every section below is a row of this 635px outer table. The header, item and
                ' amount blocks are nested as inner tables in their own cells.
                objWriter.WriteLine(" <table border=""0""  style=""font-family: Courier; width: 635px;"">")
                ' The company name and the two address lines come from columns 0, 1 and 2 of the
                ' company row.
                objWriter.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px ; "" align=""CENTER""><b>" + dsCname.Tables(0).Rows(0).ItemArray(0) + "</b></td> </tr>")
                ' Pline counts printed lines on the current page, and totalrecord counts them for
                ' the whole report. Every row written is followed by one increment of each.
                totalrecord = totalrecord + 1
                Pline = Pline + 1

                objWriter.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""CENTER"">" + dsCname.Tables(0).Rows(0).ItemArray(1) + "</td> </tr>")
                totalrecord = totalrecord + 1
                Pline = Pline + 1
                objWriter.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""CENTER"">" + dsCname.Tables(0).Rows(0).ItemArray(2) + "</td> </tr>")
                totalrecord = totalrecord + 1
                Pline = Pline + 1
                ' The print time is ServerDateTime written as it stands, without formatting.
                objWriter.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""Left"">" & "Print-Out Date Time : " & ServerDateTime & "</td> </tr>")
                totalrecord = totalrecord + 1
                Pline = Pline + 1
                objWriter.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px; height: 18px;"" align=""CENTER""><span style=""text-decoration: underline""><strong>" + "Goods Received Note</strong></span></td> </tr>")
                totalrecord = totalrecord + 1
                Pline = Pline + 1
                objWriter.WriteLine(" <tr> ")
                ' This cell holds an inner table for the GRN, bill, party, MIN and gate entry
                ' rows, which is closed again after the gate row.
                objWriter.WriteLine(" <td class =""lblHead"" style=""width: 635px; height: 29px"">")
                objWriter.WriteLine(" <table border=""0"" cellpadding=""0"" cellspacing=""0"" style=""width: 635px""> ")
                totalrecord = totalrecord + 1
                Pline = Pline + 1
                ' A null date gives "" through ToString, so a missing date prints blank instead of
                ' failing in Format.
                If ds.Tables(0).Rows(0).ItemArray(2).ToString() = "" Then
                    grndt = ""
                Else
                    grndt = Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
                End If

                objWriter.WriteLine(" <tr> ")
                objWriter.WriteLine(" <td class =""lblHead"" align=""left"" style=""height: 4px; width: 435px;"">" & "GRN No : " + ds.Tables(0).Rows(0).ItemArray(1).ToString() + "</td> ")
                objWriter.WriteLine(" <td class =""lblHead"" align=""center""  style=""height: 4px; width: 200px;"">" & "GRN Date : " & grndt & "</td> ")

                ' The GRN number row adds one line, as every written row does.
                totalrecord = totalrecord + 1
                Pline = Pline + 1
                objWriter.WriteLine(" </tr>")
                If ds.Tables(0).Rows(0).ItemArray(4).ToString() = "" Then
                    billdt = ""
                Else
                    billdt = Format(ds.Tables(0).Rows(0).ItemArray(4), "dd/MM/yyyy")
                End If

                ' The bill row is left out only when both the bill date and the bill number are
                ' blank.
                If billdt = "" And ds.Tables(0).Rows(0).ItemArray(3).ToString() = "" Then
                Else
                    ' The bill row uses the GRN row's layout: the number in the 435px cell on the
                    ' left and the date in the 200px cell on the right.
                    objWriter.WriteLine(" <tr>")
                    objWriter.WriteLine(" <td class =""lblHead"" align=""left"" style=""width: 435px"">")
                    objWriter.WriteLine(" Bill No : " + ds.Tables(0).Rows(0).ItemArray(3).ToString() + " </td>")
                    objWriter.WriteLine(" <td class =""lblHead"" align=""center"" style=""width: 200px"">" & "Bill Date : " & billdt & "</td>")
                    objWriter.WriteLine(" </tr>")
                    totalrecord = totalrecord + 1
                    Pline = Pline + 1
                End If
                ' The party name is compared without ToString. A blank name leaves the row out.
                If ds.Tables(0).Rows(0).ItemArray(5) = "" Then
                Else
                    objWriter.WriteLine(" <tr>")
                    objWriter.WriteLine(" <td class =""lblHead"" align=""left"" style=""width: 635px"" colspan =""2"">")
                    objWriter.WriteLine(" Party Name : " + ds.Tables(0).Rows(0).ItemArray(5).ToString() + "")
                    objWriter.WriteLine(" </td>")
                    objWriter.WriteLine(" </tr>")
                    totalrecord = totalrecord + 1
                    Pline = Pline + 1
                End If

                objWriter.WriteLine(" <tr> ")
                ' mindt has slots 0 to 100, so a GRN that gives more than 101 joined rows throws
                ' and ends in the Catch.
                Dim mindt(100) As String
                ' Row 0 opens the cell with "MIN No :", and later rows are appended after a comma.
                ' Rows with a blank series are skipped. Because ds has one row per GRN line, the
                ' same MIN can be listed more than once.
                For cnt As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    ' MIN dates use a two-digit year, unlike the other dates on the page.
                    If ds.Tables(0).Rows(cnt).ItemArray(10).ToString() = "" Then
                        mindt(cnt) = ""
                    Else
                        mindt(cnt) = Format(ds.Tables(0).Rows(cnt).ItemArray(10), "dd/MM/yy")
                    End If
                    ' ItemArray(8) is the MIN series. Series A with number 15 prints "A-15 - "
                    ' followed by that MIN's date.
                    If ds.Tables(0).Rows(cnt).ItemArray(8) = "" Then
                    Else
                        If cnt = 0 Then
                            objWriter.WriteLine(" <td class =""lblHead"" align=""left"" style=""height: 4px; width: 300px;"">MIN No : " & ds.Tables(0).Rows(cnt).ItemArray(8).ToString() & "-" & ds.Tables(0).Rows(cnt).ItemArray(9).ToString() & " - " & mindt(cnt))
                        Else
                            objWriter.WriteLine("  , " & ds.Tables(0).Rows(cnt).ItemArray(8).ToString() & "-" & ds.Tables(0).Rows(cnt).ItemArray(9).ToString() & " - " & mindt(cnt))
                        End If
                    End If
                Next
                ' The cell closes after all MIN entries and counts as a single line however many
                ' are listed.
                objWriter.WriteLine("</td> ")
                totalrecord = totalrecord + 1
                Pline = Pline + 1
                objWriter.WriteLine(" </tr>")

                ' billdt is reused here for the gate entry date.
                If ds.Tables(0).Rows(0).ItemArray(14).ToString() = "" Then
                    billdt = ""
                Else
                    billdt = Format(ds.Tables(0).Rows(0).ItemArray(14), "dd/MM/yyyy")
                End If

                ' The gate entry row shows when either GetEntNo or GetEntDt has a value, read from
                ' row 0 only.
                If billdt = "" And ds.Tables(0).Rows(0).ItemArray(13).ToString() = "" Then
                Else
                    objWriter.WriteLine(" <tr>")
                    objWriter.WriteLine(" <td class =""lblHead"" align=""left"" style=""width: 435px"">")
                    objWriter.WriteLine(" Gate Ent No : " + ds.Tables(0).Rows(0).ItemArray(13).ToString() + " </td>")
                    objWriter.WriteLine(" <td class =""lblHead"" align=""center"" style=""width: 200px"">" & "Get Ent Date : " & billdt & "</td>")
                    objWriter.WriteLine(" </tr>")
                    totalrecord = totalrecord + 1
                    Pline = Pline + 1
                End If
                objWriter.WriteLine(" </table>")

                objWriter.WriteLine(" </td>")
                objWriter.WriteLine(" </tr>")


                ' The item table sits in its own cell, so its borders and widths apply to it
                ' alone.
                objWriter.WriteLine(" <tr>")
                objWriter.WriteLine(" <td style=""width: 635px"">")
                objWriter.WriteLine(" <table style=""width: 635px""  cellpadding=""0"" cellspacing=""0"">")
                totalrecord = totalrecord + 1
                Pline = Pline + 1
                objWriter.WriteLine(" <tr>")
                ' Heading widths 15, 50, 300, 20, 60, 60, 60, 60 and 80 px match the item cells,
                ' so the two must change together.
                objWriter.WriteLine(" <td   style=""height: 13px; width: 15px; border-top: black thin solid; border-bottom: black thin solid; ""><h3>#</h3></td>")
                objWriter.WriteLine(" <td   style=""width: 50px; height: 13px; border-top: black thin solid; border-bottom: black thin solid;""><h3>ItemNo</h3></td>")
                objWriter.WriteLine(" <td   style=""height: 13px; width: 300px; border-top: black thin solid; border-bottom: black thin solid;""><h3>&nbsp; ItemName</h3></td>")
                objWriter.WriteLine(" <td   align=""Left"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 20px; ""><h3>Unit</h3></td>")
                objWriter.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px; ""><h3>Chal.Qty</h3></td>")
                objWriter.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>Recd.Qty</h3></td>")
                objWriter.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>AppQty</h3></td>")
                objWriter.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>Rate</h3></td>")
                objWriter.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 80px;""><h3>Amount</h3></td>")
                objWriter.WriteLine(" </tr>")

                ' The column header row is counted as two lines.
                totalrecord = totalrecord + 1
                Pline = Pline + 1
                totalrecord = totalrecord + 1
                Pline = Pline + 1
                ' totsum gathers Amount over every item row, including one moved to the next page.
                Dim totsum As Double = 0
                ' Before the first item, Pline stands at 11 plus one for each bill, party and gate
                ' row shown, so 14 with all three. Each item adds one. With all three rows, a
                ' break needs 32 or more items, because after 31 rows Pline is 45 when the last
                ' row is reached.
                For cnt As Integer = 0 To dset.Tables(0).Rows.Count - 1

                    ' A new page is started only while writing the last item row, and only if 45
                    ' or more lines are already counted. The earlier item rows never break, so a
                    ' long list runs on past the page and only the last item moves to the next
                    ' page.
                    If totrows = cnt + 1 And Pline >= 45 Then
                        ' This closes the item table, the cell and row around it, and then the
                        ' outer table, so the break paragraph stands outside every table.
                        objWriter.WriteLine("</table>")
                        objWriter.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                        objWriter.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                        ' Str puts a leading space before a positive page number.
                        objWriter.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;" + Microsoft.VisualBasic.Str(pgno) + " Contd...")
                        objWriter.WriteLine("</td> ")
                        objWriter.WriteLine("</tr> ")
                        objWriter.WriteLine("</table>")
                        ' page-break-after asks for a new sheet after this paragraph when the page
                        ' is printed from the browser.
                        objWriter.WriteLine("<p style = page-break-after:always> </p>")
                        totalrecord = totalrecord + 1
                        Pline = Pline + 1
                        pgno = pgno + 1
                        totalrecord = totalrecord + 1
                        ' The continuation page starts its line count at 7, and the rows written
                        ' below are added to it.
                        Pline = 7
                        ' The continuation header repeats the GRN, bill and party rows, but not
                        ' the company heading, MIN list or gate entry row.
                        objWriter.WriteLine(" <table border=""0"" cellpadding=""0"" cellspacing=""0"" style=""width: 635px""> ")
                        totalrecord = totalrecord + 1
                        Pline = Pline + 1
                        ' It reads the same row 0 of ds as page 1 and works out the GRN and bill
                        ' dates again.
                        If ds.Tables(0).Rows(0).ItemArray(2).ToString() = "" Then
                            grndt = ""
                        Else
                            grndt = Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
                        End If

                        objWriter.WriteLine(" <tr> ")
                        ' Unlike the first page, the GRN number here is prefixed with the series.
                        objWriter.WriteLine(" <td class =""lblHead"" align=""left"" style=""height: 4px; width: 435px;"">" & "GRN No : " + ds.Tables(0).Rows(0).ItemArray(0).ToString() + "-" + ds.Tables(0).Rows(0).ItemArray(1).ToString() + "</td> ")
                        objWriter.WriteLine(" <td class =""lblHead"" align=""center""  style=""height: 4px; width: 200px;"">" & "GRN Date : " & grndt & "</td> ")

                        totalrecord = totalrecord + 1
                        Pline = Pline + 1
                        objWriter.WriteLine(" </tr>")
                        If ds.Tables(0).Rows(0).ItemArray(4).ToString() = "" Then
                            billdt = ""
                        Else
                            billdt = Format(ds.Tables(0).Rows(0).ItemArray(4), "dd/MM/yyyy")
                        End If

                        ' Here the bill number is compared without ToString, and its date label
                        ' reads "Date :" rather than "Bill Date :".
                        If billdt = "" And ds.Tables(0).Rows(0).ItemArray(3) = "" Then
                        Else
                            objWriter.WriteLine(" <tr>")
                            objWriter.WriteLine(" <td  class =""lblHead"" align=""left"" style=""width: 435px"">")
                            objWriter.WriteLine(" Bill No : " + ds.Tables(0).Rows(0).ItemArray(3).ToString() + " </td>")
                            objWriter.WriteLine(" <td class =""lblHead"" align=""center"" style=""width: 200px"">" & "Date : " & billdt & "</td>")
                            objWriter.WriteLine(" </tr>")
                            totalrecord = totalrecord + 1
                            Pline = Pline + 1
                        End If
                        If ds.Tables(0).Rows(0).ItemArray(5) = "" Then
                        Else
                            objWriter.WriteLine(" <tr>")
                            objWriter.WriteLine(" <td class =""lblHead"" align=""left"" style=""width: 635px"" colspan =""2"">")
                            objWriter.WriteLine(" Party Name : " + ds.Tables(0).Rows(0).ItemArray(5).ToString() + "")
                            objWriter.WriteLine(" </td>")
                            objWriter.WriteLine(" </tr>")
                            totalrecord = totalrecord + 1
                            Pline = Pline + 1
                        End If
                        objWriter.WriteLine(" </table>")
                        objWriter.WriteLine(" </td>")
                        objWriter.WriteLine(" </tr>")


                        ' A fresh item table opens with the same heading row as page 1.
                        objWriter.WriteLine(" <tr>")
                        objWriter.WriteLine(" <td style=""width: 635px"">")
                        objWriter.WriteLine(" <table style=""width: 635px""  cellpadding=""0"" cellspacing=""0"">")
                        totalrecord = totalrecord + 1
                        Pline = Pline + 1
                        objWriter.WriteLine(" <tr>")
                        objWriter.WriteLine(" <td   style=""height: 13px; width: 15px; border-top: black thin solid; border-bottom: black thin solid; ""><h3>#</h3></td>")
                        objWriter.WriteLine(" <td   style=""width: 50px; height: 13px; border-top: black thin solid; border-bottom: black thin solid;""><h3>ItemNo</h3></td>")
                        objWriter.WriteLine(" <td   style=""height: 13px; width: 300px; border-top: black thin solid; border-bottom: black thin solid;""><h3>&nbsp; ItemName</h3></td>")
                        objWriter.WriteLine(" <td   align=""Left"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 20px; ""><h3>Unit</h3></td>")
                        objWriter.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px; ""><h3>Chal.Qty</h3></td>")
                        objWriter.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>Recd.Qty</h3></td>")
                        objWriter.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>AppQty</h3></td>")
                        objWriter.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>Rate</h3></td>")
                        objWriter.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 80px;""><h3>Amount</h3></td>")
                        objWriter.WriteLine(" </tr>")

                        totalrecord = totalrecord + 1
                        Pline = Pline + 1

                        totalrecord = totalrecord + 1
                        Pline = Pline + 1
                        ' This row repeats the normal item layout. Its serial stays cnt + 1, so
                        ' numbering carries on from the first page.
                        objWriter.WriteLine(" <tr>")
                        objWriter.WriteLine(" <td style=""height: 15px; width: 15px;""><p>" + (cnt + 1).ToString() + "</p></td>")
                        objWriter.WriteLine(" <td style=""width: 50px; height: 15px""><p>" + dset.Tables(0).Rows(cnt).ItemArray(2) + "</p></td>")
                        objWriter.WriteLine(" <td style=""height: 15px; width: 300px;""><p> &nbsp;&nbsp;" + dset.Tables(0).Rows(cnt).ItemArray(3) + "</p></td>")
                        objWriter.WriteLine(" <td align=""right"" style=""width: 20px; height: 15px;"" ><p>" + dset.Tables(0).Rows(cnt).ItemArray(19).ToString() + "</p></td>")

                        ' Challan, received and approved quantities and the rate all show two
                        ' decimals through VB6.Format of the column text.
                        objWriter.WriteLine(" <td align=""right"" style=""width: 60px; height: 15px;"" ><p>" + VB6.Format(dset.Tables(0).Rows(cnt).ItemArray(4).ToString(), "0.00") + "</p></td>")
                        objWriter.WriteLine(" <td align=""right"" style=""height: 15px; width: 60px;""><p>" + VB6.Format(dset.Tables(0).Rows(cnt).ItemArray(5).ToString(), "0.00") + "</p></td>")
                        objWriter.WriteLine(" <td align=""right"" style=""width: 60px; height: 15px;""><p>" + VB6.Format(dset.Tables(0).Rows(cnt).ItemArray(6).ToString(), "0.00") + "</p></td>")
                        objWriter.WriteLine(" <td align=""right"" style=""height: 15px; width: 60px;""><p>" + VB6.Format(dset.Tables(0).Rows(cnt).ItemArray(7).ToString(), "0.00") + "</p></td>")
                        objWriter.WriteLine(" <td align=""right"" style=""height: 15px; width: 80px;""><p>" + VB6.Format(dset.Tables(0).Rows(cnt).ItemArray(14).ToString(), "0.00") + "</p></td>")

                        objWriter.WriteLine(" </tr>")
                        totalrecord = totalrecord + 1
                        Pline = Pline + 1
                    Else
                        ' Every item row other than a break-triggering last row is written here,
                        ' with the same cells as the row after a break.
                        objWriter.WriteLine(" <tr>")
                        objWriter.WriteLine(" <td style=""height: 15px; width: 15px;""><p>" + (cnt + 1).ToString() + "</p></td>")
                        objWriter.WriteLine(" <td style=""width: 50px; height: 15px""><p>" + dset.Tables(0).Rows(cnt).ItemArray(2) + "</p></td>")
                        objWriter.WriteLine(" <td style=""height: 15px; width: 300px;""><p> &nbsp;&nbsp;" + dset.Tables(0).Rows(cnt).ItemArray(3) + "</p></td>")
                        objWriter.WriteLine(" <td align=""right"" style=""width: 20px; height: 15px;"" ><p>" + dset.Tables(0).Rows(cnt).ItemArray(19).ToString() + "</p></td>")
                        objWriter.WriteLine(" <td align=""right"" style=""width: 60px; height: 15px;"" ><p>" + VB6.Format(dset.Tables(0).Rows(cnt).ItemArray(4).ToString(), "0.00") + "</p></td>")
                        objWriter.WriteLine(" <td align=""right"" style=""height: 15px; width: 60px;""><p>" + VB6.Format(dset.Tables(0).Rows(cnt).ItemArray(5).ToString(), "0.00") + "</p></td>")
                        objWriter.WriteLine(" <td align=""right"" style=""width: 60px; height: 15px;""><p>" + VB6.Format(dset.Tables(0).Rows(cnt).ItemArray(6).ToString(), "0.00") + "</p></td>")
                        objWriter.WriteLine(" <td align=""right"" style=""height: 15px; width: 60px;""><p>" + VB6.Format(dset.Tables(0).Rows(cnt).ItemArray(7).ToString(), "0.00") + "</p></td>")
                        objWriter.WriteLine(" <td align=""right"" style=""height: 15px; width: 80px;""><p>" + VB6.Format(dset.Tables(0).Rows(cnt).ItemArray(14).ToString(), "0.00") + "</p></td>")
                        objWriter.WriteLine(" </tr>")
                        totalrecord = totalrecord + 1
                        Pline = Pline + 1
                    End If

                    ' The item total is summed from the Amount column of each line. A null Amount
                    ' makes CDbl fail, and the whole print ends in the Catch message.
                    totsum = totsum + CDbl(dset.Tables(0).Rows(cnt).ItemArray(14))
                Next

                ' Pads the item table with blank rows up to MaxLine. The loop is inclusive, so it
                ' writes MaxLine - Pline + 1 rows. For example, Pline 30 and MaxLine 40 give 11
                ' rows.
                If Pline < MaxLine Then
                    For cnt As Integer = Pline To MaxLine
                        ' Each padding row is a single-cell row inside the item table.
                        objWriter.WriteLine("<tr><td class =""lblHead"">" & "&nbsp" & "</td></tr>")
                        totalrecord = totalrecord + 1
                        Pline = Pline + 1
                    Next
                End If

                ' One line is counted for closing the item table before the amounts table opens.
                totalrecord = totalrecord + 1
                Pline = Pline + 1
                objWriter.WriteLine(" </table>")
                objWriter.WriteLine(" </td>")
                objWriter.WriteLine(" </tr>")
                objWriter.WriteLine(" <tr>")
                objWriter.WriteLine(" <td style=""width: 635px"">")
                ' The amounts table has five columns. Total rows span the first four with colspan,
                ' and tax rows fill all five.
                objWriter.WriteLine(" <table cellpadding=""0"" cellspacing=""0"" style=""width: 635px"">")

                objWriter.WriteLine(" <tr>")
                ' This total comes from the summed item amounts. The later Total Amount row prints
                ' TotAmt as stored on the GRN, so the two figures can differ.
                objWriter.WriteLine(" <td align=""left"" colspan=""4"" class =""lbl"" style=""width: 449px; height: 18px; border-top: black thin solid; border-bottom: black thin solid""><b>Total Amount : </b>" & ks002Lib.NumToText((totsum.ToString)) & "</td>")
                ' The figure is VB6.Format of totsum's text with two decimals, beside the
                ' ks002Lib.NumToText result for the same text.
                objWriter.WriteLine(" <td class =""digit"" style=""width: 272px; height: 18px; border-top: black thin solid ; border-bottom: black thin solid"" align=""right""  >" + VB6.Format(totsum.ToString, "0.00") + "</td>")

                objWriter.WriteLine(" </tr>")
                totalrecord = totalrecord + 1
                Pline = Pline + 1


                ' Tax has 29 slots, but only 0 to 27 are filled, as 14 pairs. When both values of
                ' a pair are 0, the pair is blanked so its line is skipped. For example, Tp3 = 5
                ' and Ta3 = 50 give Tax(4) = "5" and Tax(5) = "50", printed as 5.00 and 50.00.
                Dim Tax(28) As String
                Dim tvar As Integer = 0
                For cntt As Integer = 0 To 13

                    ' A pair is kept when either value is non-zero, so percent 0 with amount 25
                    ' still prints, as 0.00 and 25.00.
                    If dsetVatDet.Tables(0).Rows(0).ItemArray(tvar) = 0 And dsetVatDet.Tables(0).Rows(0).ItemArray(tvar + 1) = 0 Then
                        Tax(tvar) = ""
                        Tax(tvar + 1) = ""
                    Else
                        Tax(tvar) = dsetVatDet.Tables(0).Rows(0).ItemArray(tvar).ToString()
                        Tax(tvar + 1) = dsetVatDet.Tables(0).Rows(0).ItemArray(tvar + 1).ToString()
                    End If
                    ' tvar steps by two, over positions 0, 2 and so on up to 26 of the select
                    ' list.
                    tvar = tvar + 2
                Next

                ' taxpos indexes the percent of the chosen pair and taxname its amount. Each
                ' branch below sets both before printing.
                Dim taxname As Integer = 1
                Dim taxpos As Integer = 0
                ' The tax heading is written even when dsetV is empty or every pair is blank.
                objWriter.WriteLine(" <tr>")
                objWriter.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px; border-bottom: black thin solid""><h4>Tax Name</h4></td>")
                objWriter.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px; border-bottom: black thin solid""><h4> +/- </h4></td>")
                objWriter.WriteLine(" <td style=""width: 59px; height: 18px; border-bottom: black thin solid"" align=""right""><h4> % </h4></td>")
                objWriter.WriteLine(" <td style=""width: 89px; height: 18px; border-bottom: black thin solid"" align=""right""><h4>Amount</h4></td>")
                objWriter.WriteLine(" <td style=""width: 272px; height: 18px; border-bottom: black thin solid"" align=""Right""><h4>&nbsp;</h4></td>")
                objWriter.WriteLine(" </tr>")
                totalrecord = totalrecord + 1

                Pline = Pline + 1
                ' Each field row gives at most one tax line. A row whose pair is blank on this GRN
                ' prints nothing and adds no line count.
                For cnt As Integer = 0 To dsetV.Tables(0).Rows.Count - 1

                    ' Column 6 of the tax field row picks which GRN tax pair to print. The value n
                    ' takes the percent from Tax(2n-2) and the amount from Tax(2n-1). For example,
                    ' "5" prints Tax(8) and Tax(9), the fifth pair in the select list. Values
                    ' outside "1" to "14" print no line, and the lines come out in DOrder.
                    If dsetV.Tables(0).Rows(cnt).ItemArray(6).ToString() = "1" Then
                        If Tax(0) = "" And Tax(1) = "" Then
                        Else
                            taxpos = 0
                            taxname = 1
                            objWriter.WriteLine(" <tr>")
                            ' Column 2 of the field row fills the Tax Name cell and column 3 the
                            ' +/- cell.
                            objWriter.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(2).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(3).ToString() + "</p></td>")
                            ' Val reads the leading number of the stored text, and Format then
                            ' shows it with two decimals.
                            objWriter.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(Tax(taxpos)), "0.00") + "</p> </td>")
                            objWriter.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(Tax(taxname)), "0.00") + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                            objWriter.WriteLine(" </tr>")
                            totalrecord = totalrecord + 1
                            Pline = Pline + 1
                        End If
                    End If

                    ' Each value has its own If rather than ElseIf, but the texts differ, so a row
                    ' enters at most one block.
                    If dsetV.Tables(0).Rows(cnt).ItemArray(6).ToString() = "2" Then
                        If Tax(2) = "" And Tax(3) = "" Then
                        Else
                            taxpos = 2
                            taxname = 3
                            objWriter.WriteLine(" <tr>")
                            objWriter.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(2).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(3).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(Tax(taxpos)), "0.00") + "</p> </td>")
                            objWriter.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(Tax(taxname)), "0.00") + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                            objWriter.WriteLine(" </tr>")
                            totalrecord = totalrecord + 1
                            Pline = Pline + 1
                        End If
                    End If
                    If dsetV.Tables(0).Rows(cnt).ItemArray(6).ToString() = "3" Then
                        If Tax(4) = "" And Tax(5) = "" Then
                        Else
                            taxpos = 4
                            taxname = 5
                            objWriter.WriteLine(" <tr>")
                            objWriter.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(2).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(3).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(Tax(taxpos)), "0.00") + "</p> </td>")
                            objWriter.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(Tax(taxname)), "0.00") + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                            objWriter.WriteLine(" </tr>")
                            totalrecord = totalrecord + 1
                            Pline = Pline + 1
                        End If
                    End If
                    If dsetV.Tables(0).Rows(cnt).ItemArray(6).ToString() = "4" Then

                        If Tax(6) = "" And Tax(7) = "" Then
                        Else
                            taxpos = 6
                            taxname = 7
                            objWriter.WriteLine(" <tr>")
                            objWriter.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(2).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(3).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(Tax(taxpos)), "0.00") + "</p> </td>")
                            objWriter.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(Tax(taxname)), "0.00") + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                            objWriter.WriteLine(" </tr>")
                            totalrecord = totalrecord + 1
                            Pline = Pline + 1
                        End If
                    End If
                    If dsetV.Tables(0).Rows(cnt).ItemArray(6).ToString() = "5" Then
                        If Tax(8) = "" And Tax(9) = "" Then
                        Else
                            taxpos = 8
                            taxname = 9
                            objWriter.WriteLine(" <tr>")
                            objWriter.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(2).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(3).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(Tax(taxpos)), "0.00") + "</p> </td>")
                            objWriter.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(Tax(taxname)), "0.00") + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                            objWriter.WriteLine(" </tr>")
                            totalrecord = totalrecord + 1
                            Pline = Pline + 1
                        End If
                    End If
                    If dsetV.Tables(0).Rows(cnt).ItemArray(6).ToString() = "6" Then
                        If Tax(10) = "" And Tax(11) = "" Then
                        Else
                            taxpos = 10
                            taxname = 11
                            objWriter.WriteLine(" <tr>")
                            objWriter.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(2).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(3).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(Tax(taxpos)), "0.00") + "</p> </td>")
                            objWriter.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(Tax(taxname)), "0.00") + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                            objWriter.WriteLine(" </tr>")
                            totalrecord = totalrecord + 1
                            Pline = Pline + 1
                        End If
                    End If
                    If dsetV.Tables(0).Rows(cnt).ItemArray(6).ToString() = "7" Then
                        If Tax(12) = "" And Tax(13) = "" Then
                        Else
                            taxpos = 12
                            taxname = 13
                            objWriter.WriteLine(" <tr>")
                            objWriter.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(2).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(3).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(Tax(taxpos)), "0.00") + "</p> </td>")
                            objWriter.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(Tax(taxname)), "0.00") + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                            objWriter.WriteLine(" </tr>")
                            totalrecord = totalrecord + 1
                            Pline = Pline + 1
                        End If
                    End If
                    If dsetV.Tables(0).Rows(cnt).ItemArray(6).ToString() = "8" Then
                        If Tax(14) = "" And Tax(15) = "" Then
                        Else
                            taxpos = 14
                            taxname = 15
                            objWriter.WriteLine(" <tr>")
                            objWriter.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(2).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(3).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(Tax(taxpos)), "0.00") + "</p> </td>")
                            objWriter.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(Tax(taxname)), "0.00") + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                            objWriter.WriteLine(" </tr>")
                            totalrecord = totalrecord + 1
                            Pline = Pline + 1
                        End If
                    End If
                    If dsetV.Tables(0).Rows(cnt).ItemArray(6).ToString() = "9" Then
                        If Tax(16) = "" And Tax(17) = "" Then
                        Else
                            taxpos = 16
                            taxname = 17
                            objWriter.WriteLine(" <tr>")
                            objWriter.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(2).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(3).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(Tax(taxpos)), "0.00") + "</p> </td>")
                            objWriter.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(Tax(taxname)), "0.00") + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                            objWriter.WriteLine(" </tr>")
                            totalrecord = totalrecord + 1
                            Pline = Pline + 1
                        End If
                    End If
                    ' Values are compared as whole text, so "10" enters only this block and never
                    ' the "1" block.
                    If dsetV.Tables(0).Rows(cnt).ItemArray(6).ToString() = "10" Then
                        If Tax(18) = "" And Tax(19) = "" Then
                        Else
                            taxpos = 18
                            taxname = 19
                            objWriter.WriteLine(" <tr>")
                            objWriter.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(2).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(3).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(Tax(taxpos)), "0.00") + "</p> </td>")
                            objWriter.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(Tax(taxname)), "0.00") + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                            objWriter.WriteLine(" </tr>")
                            totalrecord = totalrecord + 1
                            Pline = Pline + 1
                        End If
                    End If
                    If dsetV.Tables(0).Rows(cnt).ItemArray(6).ToString() = "11" Then
                        If Tax(20) = "" And Tax(21) = "" Then
                        Else
                            taxpos = 20
                            taxname = 21
                            objWriter.WriteLine(" <tr>")
                            objWriter.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(2).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(3).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(Tax(taxpos)), "0.00") + "</p> </td>")
                            objWriter.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(Tax(taxname)), "0.00") + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                            objWriter.WriteLine(" </tr>")
                            totalrecord = totalrecord + 1
                            Pline = Pline + 1
                        End If
                    End If
                    If dsetV.Tables(0).Rows(cnt).ItemArray(6).ToString() = "12" Then
                        If Tax(22) = "" And Tax(23) = "" Then
                        Else
                            taxpos = 22
                            taxname = 23
                            objWriter.WriteLine(" <tr>")
                            objWriter.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(2).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(3).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(Tax(taxpos)), "0.00") + "</p> </td>")
                            objWriter.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(Tax(taxname)), "0.00") + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                            objWriter.WriteLine(" </tr>")
                            totalrecord = totalrecord + 1
                            Pline = Pline + 1
                        End If
                    End If
                    If dsetV.Tables(0).Rows(cnt).ItemArray(6).ToString() = "13" Then
                        If Tax(24) = "" And Tax(25) = "" Then
                        Else
                            taxpos = 24
                            taxname = 25
                            objWriter.WriteLine(" <tr>")
                            objWriter.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(2).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(3).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(Tax(taxpos)), "0.00") + "</p> </td>")
                            objWriter.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(Tax(taxname)), "0.00") + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                            objWriter.WriteLine(" </tr>")
                            totalrecord = totalrecord + 1
                            Pline = Pline + 1
                        End If
                    End If
                    ' This last block reads Tax(26) and Tax(27), filled from Tp14 and Ta14.
                    If dsetV.Tables(0).Rows(cnt).ItemArray(6).ToString() = "14" Then
                        If Tax(26) = "" And Tax(27) = "" Then
                        Else
                            taxpos = 26
                            taxname = 27
                            objWriter.WriteLine(" <tr>")
                            objWriter.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(2).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(cnt).ItemArray(3).ToString() + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(Tax(taxpos)), "0.00") + "</p> </td>")
                            objWriter.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(Tax(taxname)), "0.00") + "</p></td>")
                            objWriter.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                            objWriter.WriteLine(" </tr>")
                            totalrecord = totalrecord + 1
                            Pline = Pline + 1
                        End If
                    End If

                Next
                ' The GRN's stored TotAmt and PassingAmt follow, each in words and in figures.
                objWriter.WriteLine(" <tr> ")
                ' Total and Passing Amount pass the stored values through CDbl, so a null in
                ' either column ends the print in the Catch.
                objWriter.WriteLine(" <td align=""left"" colspan=""4"" class =""lbl"" style=""width: 449px; height: 18px; border-bottom: black thin solid;border-Top: black thin solid""><b>Total Amount : </b>" & ks002Lib.NumToText(CDbl(ds.Tables(0).Rows(0).ItemArray(6))) & "</td>")
                objWriter.WriteLine(" <td class =""digit"" style=""width: 272px; height: 18px;border-bottom: black thin solid;border-Top: black thin solid;border-Top: black thin solid"" align=""right""  >" + VB6.Format(ds.Tables(0).Rows(0).ItemArray(6).ToString, "0.00") + "</td>")
                objWriter.WriteLine(" </tr>")
                totalrecord = totalrecord + 1
                Pline = Pline + 1
                objWriter.WriteLine(" <tr> ")
                ' Passing Amount uses the Total Amount layout, reading header column 7.
                objWriter.WriteLine(" <td align=""left"" colspan=""4"" class =""lbl"" style=""width: 449px; height: 18px; border-bottom: black thin solid""><b>Passing Amount : </b>" & ks002Lib.NumToText(CDbl(ds.Tables(0).Rows(0).ItemArray(7))) & "</td>")
                objWriter.WriteLine(" <td class =""digit"" style=""width: 272px; height: 18px;border-bottom: black thin solid"" align=""right""  >" + VB6.Format(ds.Tables(0).Rows(0).ItemArray(7).ToString, "0.00") + "</td>")
                objWriter.WriteLine(" </tr>")
                totalrecord = totalrecord + 1
                Pline = Pline + 1
                objWriter.WriteLine(" <tr> ")
                ' Only BillAmt goes through NullNum before NumToText.
                objWriter.WriteLine(" <td align=""left"" colspan=""4"" class =""lbl"" style=""width: 449px; height: 18px; border-bottom: black thin solid""><b>Bill Amount : </b>" & ks002Lib.NumToText(NullNum(ds.Tables(0).Rows(0).ItemArray(12))) & "</td>")
                ' BillAmt is column 12 of the header select, and its figure comes from VB6.Format
                ' of the column text.
                objWriter.WriteLine(" <td class =""digit"" style=""width: 272px; height: 18px;border-bottom: black thin solid"" align=""right""  >" + VB6.Format(ds.Tables(0).Rows(0).ItemArray(12).ToString, "0.00") + "</td>")
                objWriter.WriteLine(" </tr>")
                totalrecord = totalrecord + 1
                Pline = Pline + 1

                ' This closes the amounts table and its cell and row in the outer table.
                objWriter.WriteLine(" </table>")
                objWriter.WriteLine(" </td>")
                objWriter.WriteLine(" </tr>")


                ' Two blank rows leave space above the signature line.
                objWriter.WriteLine(" <tr>")
                objWriter.WriteLine(" <td class =""lblHead"" style=""width: 635px"">" & "&nbsp" & "</td>")
                objWriter.WriteLine(" </tr>")
                totalrecord = totalrecord + 1
                Pline = Pline + 1
                objWriter.WriteLine(" <tr>")
                objWriter.WriteLine(" <td class =""lblHead"" style=""width: 635px"">" & "&nbsp" & "</td>")
                objWriter.WriteLine(" </tr>")
                totalrecord = totalrecord + 1
                Pline = Pline + 1
                objWriter.WriteLine(" <tr>")
                ' The signature row holds three captions spaced out with non-breaking spaces.
                objWriter.WriteLine(" <td class =""lblHead"" style=""height: 18px; border-bottom:black thin solid ; width: 635px;"" align=""left"" >&nbsp;&nbsp;(Prepaired By)&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;(Store In-Charge)&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;(Authorised Sign.)&nbsp;&nbsp;</td>")
                objWriter.WriteLine(" </tr>")
                ' This closes the outer table opened at the start of the body.
                objWriter.WriteLine("</table>")

                objWriter.WriteLine("</body>")
                objWriter.WriteLine("</html>")
                ' The counters are cleared so the next call starts from zero.
                totalrecord = 0
                Pline = 0
                ' Close flushes the writer, so the file is complete before the browser form opens
                ' it.
                objWriter.Close()
                ' This must name the same path the writer used, so keep the two in step.
                iERepoFileName = "C:\Temp1\GRN1.html"
                ' Show is called only after the file is closed and iERepoFileName is set.
                FrmBrowser.Show()
            End If

        Catch ex As Exception
            ' Shows the full exception text, including failures from a bad item format, null
            ' values or a missing folder.
            MsgBox(ex.ToString)
        Finally
            ' This runs on every exit, including the early Exit Sub paths. Closing an already
            ' closed StreamWriter does nothing, so a second Close after the one on the success
            ' path has no effect.
            If objWriter IsNot Nothing Then objWriter.Close()
        End Try
    End Sub
End Class
End Namespace
