' Builds a printable goods-received-note page as HTML for the entry number in txtcode, writes it
' to a file and then shows FrmBrowser. It first fills several data sets in a fixed order: the
' company header, the GRN header rows, the item lines for the inspection entries ticked in
' CheckedListBox1, the tax layout for the commodity chosen in cmbcomd, and the GRN's fourteen tax
' pairs. Only after that does it write the file from top to bottom: company and GRN header, item
' table with an optional page break before the last line, totals, tax rows and signature line. The
' connection cn, the data sets and the line counter Pline are not declared in this method, so
' their state lasts beyond one call. Any exception is caught, the writer is closed and the full
' exception text is shown.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form

''' <summary>
''' Needs a GRN entry number in txtcode, at least one ticked item in CheckedListBox1 and a commodity
''' name in cmbcomd. A missing tick or an unmatched commodity ends the call early. Because the
''' writer is opened before any of these checks, the output file has already been created or emptied
''' when that happens.
''' </summary>
Sub PrintPreviewHtml()
        ' Declared outside the Try so the Catch can close whatever file handle was opened. It
        ' stays Nothing if the failure happens before the writer is created.
        Dim strw As System.IO.StreamWriter = Nothing
        Try
            'Build report
            Dim j, TCh As Integer
            Dim row As Integer
            Dim RecCount As Integer  ' used to count total number of records in recordset
            Dim Page As Integer  ' used as variable to count number of page per report
            Dim sqlInd As String
            Dim Ln() As String
            Page = 0 'set value of page as zero
            ' Pline is not local. It is zeroed here and again at the end so each preview counts
            ' lines from the top. Both the page-break test and the blank-row padding read it.
            Pline = 0 ' print line is zero
            Dim no As Integer = 1
            ' MaxLn sizes the Ln array here. It also enters the larger size worked out once the
            ' item row count is known.
            Dim MaxLn As Integer = 50
            ReDim Ln(MaxLn)
            sqlInd = ""
            ' Opening a StreamWriter on a path overwrites any earlier preview at once. A run that
            ' exits early therefore leaves an empty file, and a run that fails midway leaves only
            ' the part written so far. A missing folder raises an exception that the Catch shows.
            strw = New System.IO.StreamWriter("C:\Temp1\GRN1.html")
            ' Reads the company row for the current branch. Columns 0 to 2 become the first three
            ' centred header rows, and the header code assumes this row exists.
            adp = New SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@CmpNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@CmpNo", branchno)
            ' Reset drops tables and schema left by a previous preview, so Tables(0) below is the
            ' freshly filled table. The other Reset calls before each Fill do the same.
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")
            ' Returns one row per GRN line that joins through an inspection entry to a MIN, so the
            ' header fields repeat on every row. Later code reads columns 0 to 7 and 12 from row 0
            ' only, and columns 8 to 10 from every row to list the MIN numbers.
            sql = "SELECT TrnGRN.Series, TrnGRN.CdGRNNo, TrnGRN.GRNDt, TrnGRN.BillNo, TrnGRN.BillDt, MstLedger.LedNmE AS PartyName, TrnGRN.TotAmt, TrnGRN.PassingAmt, TrnMIN.Series AS minser, TrnMIN.CdMINNo, TrnMIN.MINDt,TrnGRN.GrnHead,TrnGRN.BillAmt " & _
                    "FROM TrnGRN INNER JOIN MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed INNER JOIN TrnGRNL ON TrnGRN.EntNo = TrnGRNL.EntNo INNER JOIN TrnInspection ON TrnGRNL.ICENTNo = TrnInspection.EntNo INNER JOIN TrnMIN ON TrnInspection.MinEntNo = TrnMIN.EntNo " & _
                    "WHERE TrnGRN.IsEditDel = 'C' AND TrnGRN.Branchno = @Branchno AND TrnGRN.EntNo = @EntNo"
            ' SqlDataAdapter.Fill opens cn if it is closed and returns it to its earlier state.
            ' These adapters therefore work whether or not the connection is open at this point.
            adp = New SqlDataAdapter(sql, cn)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno.ToString)
            ' EntNo is taken from txtcode as text. If it matches nothing, ds stays empty and the
            ' first Rows(0) access in the header raises an exception, which the Catch reports.
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcode.Text)
            ds.Reset()
            adp.Fill(ds, "TrnGRN")

            ' j is the total number of list items and TCh the number ticked. Both loops below walk
            ' every item by index and test its tick, so the query lists the ticked items in list
            ' order.
            j = CheckedListBox1.Items.Count.ToString
            TCh = CheckedListBox1.CheckedItems.Count.ToString
            Dim arr(), item, arrIt(), itm, ser, itemser As String
            ' Stops before any item filter is built. Without a tick, sqlInd would stay empty and
            ' the item query would carry no number or series filter at all.
            If TCh = 0 Then
                MsgBox("Please Checked Atleast One Indent No.", , MsgTitle)
                CheckedListBox1.Focus()
                ' The file has been created but holds nothing. Closing it here releases the handle
                ' before leaving.
                strw.Close()
                Exit Sub
            End If

            Dim ct, i, ic As Integer
            Dim sqlItem As String
            ' Holds the values for @p0, @p1 and onward in the order their placeholders are
            ' written. The position of each value is its parameter number in the bind loop further
            ' down.
            Dim inValues As New List(Of String)
            ct = 0
            i = 0
            ic = 0

            sqlInd = ""

            ' sqlInd is still empty here, so the number and series group always opens with "where
            ' (". The leading spaces keep it apart from the join text it is later appended to.
            If sqlInd = "" Then sqlItem = "  where (" Else sqlItem = "  where ("

            For i = 0 To j - 1
                If i <= j Then
                    If CheckedListBox1.GetItemChecked(i) = True Then
                        item = CheckedListBox1.Items(i).ToString
                        ' The item text is split on single spaces. The first piece is used as the
                        ' inspection series and the second as its number, so "S1 204" gives series
                        ' "S1" and number "204". An item with no space has no second piece, and
                        ' arrIt(1) then raises an exception that the Catch shows.
                        arrIt = item.Split(" ")
                        itm = arrIt(1)

                        If sqlInd = "" Then
                            ' Placeholders are numbered by the current size of inValues, so each
                            ' pair of names lines up with the number and series added right after
                            ' it. With two ticked entries this loop writes one pair for @p0,@p1
                            ' and one for @p2,@p3.
                            sqlItem = sqlItem & "(dbo.TrnInspection.CdICNo = @p" & inValues.Count & " AND dbo.TrnInspection.ICSeries = @p" & (inValues.Count + 1) & ") OR "
                        Else
                            sqlItem = sqlItem & "(dbo.TrnInspection.CdICNo = @p" & inValues.Count & " AND dbo.TrnInspection.ICSeries = @p" & (inValues.Count + 1) & ") OR "
                        End If
                        ' The number is added before the series to match the placeholder order
                        ' "CdICNo = @pN AND ICSeries = @pN+1". Swapping these two lines would
                        ' compare numbers against series.
                        inValues.Add(Trim(itm))
                        inValues.Add(Trim(arrIt(0)))
                    End If
                End If
            Next
            If CheckedListBox1.CheckedItems.Count > 0 Then
                ' This drops the trailing " OR " after the last pair. It is only reached with
                ' at least one ticked item, which the TCh check above guarantees.
                sqlItem = Microsoft.VisualBasic.Left(sqlItem, Len(sqlItem) - 4)
                ' Closes the bracket opened by "where (", so the OR list acts as one group before
                ' the ANDs added after it.
                sqlItem = sqlItem & " )"
                sqlInd = sqlInd & sqlItem
            End If

            ' sqlInd already holds the number and series filter at this point, so this branch starts with
            ' "AND" instead of a second "where".
            If sqlInd = "" Then sqlItem = "  where dbo.TrnInspection.ICSeries in(" Else sqlItem = "  AND dbo.TrnInspection.ICSeries in("

            ' A second pass over the same ticked items collects only the series, in list order,
            ' for the IN list.
            For i = 0 To j - 1
                If i <= j Then
                    If CheckedListBox1.GetItemChecked(i) = True Then
                        item = CheckedListBox1.Items(i).ToString
                        ' Splits the same way as the first loop, so arr(0) here equals arrIt(0)
                        ' there for the same item.
                        arr = item.Split(" ")
                        ser = arr(0)
                        itemser = ser
                        If sqlInd = "" Then
                            ' Numbering continues from where the first loop stopped. With two
                            ' ticked entries this gives "@p4,@p5", so the finished filter ends
                            ' with "AND ... ICSeries in(@p4,@p5 )". A row matches only when its
                            ' number and series form one ticked pair.
                            sqlItem = sqlItem & "@p" & inValues.Count & ","
                        Else
                            sqlItem = sqlItem & "@p" & inValues.Count & ","
                        End If
                        ' The value is added after its placeholder is written, so its index equals
                        ' the number just written.
                        inValues.Add(Trim(itemser))
                    End If
                End If
            Next
            If CheckedListBox1.CheckedItems.Count > 0 Then
                ' Removes the comma after the last placeholder before closing the list, so
                ' "in(@p4,@p5," becomes "in(@p4,@p5 )".
                sqlItem = Microsoft.VisualBasic.Left(sqlItem, Len(sqlItem) - 1)
                sqlItem = sqlItem & " )"
                sqlInd = sqlInd & sqlItem
            End If

            ' sqlInd is appended directly after the closing bracket of the TrnPOL join with no
            ' space, so the query relies on sqlInd starting with spaces. Rows are ordered by
            ' TrnMINL.AutoNo, which fixes both the print order and the numbering in the # column.
            ' The columns read later are 2 item number, 3 item name, 4 to 7 quantities and rate,
            ' 14 amount and 19 unit name.
            sql = "SELECT TrnInspection.ICSeries, TrnInspection.CdICNo, MstItm.ItemNo, MstItm.ItemNmE, TrnMINL.ChlnQty, TrnMINL.RecdQty, TrnMINL.Approvedqty, TrnMINL.Rate, TrnMINL.DisPer, TrnMINL.DisAmt, TrnMINL.VatPer, TrnMINL.VatAmt, TrnMINL.AVatPer, TrnMINL.AVatAmt, TrnMINL.Amount, TrnInspection.EntNo AS TrninspEntNo, MstItm.CdItem, TrnPOL.Rate AS PORate, TrnMINL.AutoNo, MstGen.Name " & _
                  "FROM TrnInspection " & _
                  "INNER JOIN TrnMINL ON TrnInspection.MinEntNo = TrnMINL.EntNo INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem INNER JOIN MstGen ON TrnMINL.CdUnit = MstGen.MstID " & _
                  "LEFT OUTER JOIN TrnPOL ON (TrnMINL.CdItem = TrnPOL.CdItem AND TrnPOL.Entno=TrnMinL.POEntNo)" & _
                  "" & sqlInd & " AND (TrnInspection.IsEditDel = 'C') AND (MstGen.MstName = 'UNIT') AND (TrnInspection.Branch =@Branch) " & _
                  "ORDER BY TrnMINL.AutoNo"
            adp = New SqlDataAdapter(sql, cn)
            adp.SelectCommand.Parameters.AddWithValue("@Branch", branchno.ToString)
            ' Binds @p0 through @pN-1 from inValues by position. With two ticked items there are
            ' six values, which match the six placeholders written by the two loops. @Branch is
            ' added separately before them.
            For k As Integer = 0 To inValues.Count - 1
                adp.SelectCommand.Parameters.AddWithValue("@p" & k, inValues(k))
            Next
            dset.Reset()
            adp.Fill(dset, "TrnMINL")

            ' MstId receives the first id, by ascending Mstid, of the COMMODITY entry whose name
            ' equals the text in cmbcomd. It chooses which tax layout is read further down.
            Dim MstId As Integer
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @name Order by Mstid ", cn)
            cmd.Parameters.AddWithValue("@name", cmbcomd.Text)
            cn.Close()
            cn.Open()
            ' ExecuteReader needs cn to be open, which the Open just above ensures. Only the first
            ' row is read.
            dr = cmd.ExecuteReader()
            ' If no commodity matches, the call ends without a message. The reader, the connection
            ' and the file are all released first, so no preview is shown.
            If dr.Read() Then
                MstId = dr.GetInt32(0)
            Else
                dr.Close()
                cn.Close()
                strw.Close()
                Exit Sub
            End If
            ' cn is closed here. The adapter fills that follow open and close it as they need.
            cn.Close()
            Dim bdt As String
            ' When the bill date control shows only its separators and spaces, @Effdt gets an
            ' empty string. Otherwise the text is parsed and reformatted as day, short month name
            ' and year. Convert.ToDateTime throws on text it cannot parse, and that lands in the
            ' Catch.
            If dtpbilldt.Text.Trim = "/  /" Then
                bdt = ""
            Else
                bdt = Format(Convert.ToDateTime(dtpbilldt.Text), "dd/MMM/yyyy")
            End If

            Dim sqlV As String
            ' The subquery picks the newest MstComTax entry for this commodity whose effective
            ' date is not after the bill date. The outer query then returns that entry's field
            ' rows ordered by DOrder, which is the order the tax rows are printed in. If no entry
            ' qualifies, the subquery gives no id and no tax rows print.
            sqlV = " SELECT MstTaxFeild.*, MstTaxFeildM.TaxName1 AS tname,MstTaxFeildM.Taxper1 AS ReportString  FROM MstTaxFeild INNER JOIN MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno  WHERE MstTaxFeild.EntNo =  (SELECT TOP 1 Entno FROM MstComTax WHERE Mstid = @Mstid  AND Effdt <= @Effdt ORDER BY EffDt DESC )  ORDER BY MstTaxFeild.DOrder "

            adp = New SqlDataAdapter(sqlV, cn)
            ' MstId is passed as text, together with the date text from bdt above.
            adp.SelectCommand.Parameters.AddWithValue("@Mstid", Convert.ToString(MstId))
            adp.SelectCommand.Parameters.AddWithValue("@Effdt", bdt)
            dsetV.Reset()
            adp.Fill(dsetV, "TrnV")

            ' Returns the fourteen Tp/Ta pairs of this GRN as columns 0 to 27 of one row. In the
            ' tax section, the first value of each pair goes under the % heading and the second
            ' under Amount.
            adp = New SqlDataAdapter("SELECT Tp1, Ta1, Tp2, Ta2, Tp3, Ta3, Tp4, Ta4, Tp5, Ta5, Tp6, Ta6,Tp7, Ta7, Tp8, Ta8, Tp9, Ta9, Tp10, Ta10, Tp11, Ta11, Tp12, Ta12, Tp13, Ta13, Tp14, Ta14 FROM dbo.TrnGRN A WHERE (EntNo = @EntNo) AND (Branchno = @Branchno) AND  (IsEditDel = 'C')", cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcode.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno)
            dsetVatDet.Reset()
            adp.Fill(dsetVatDet, "VatDet")

            ' This check runs only after every query has finished. With no item rows the file is
            ' left empty and only a message is shown.
            If dset.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data Found.")
                strw.Close()
                Exit Sub
            End If

            ' RecCount is compared with row + 1 in the detail loop to recognise the last item row.
            RecCount = dset.Tables(0).Rows.Count
            Dim RowsPerPage, RowsPerPg As String   ' total number of pages
            ' RowsPerPage is a String, so the quotient is kept as text. With 30 item rows and one
            ' VatDet row, (30 + 1 + 50) / 50 = 1.62, held as "1.62". At least one item row exists
            ' at this point, so the sum is always above 50 and the first branch is taken.
            RowsPerPage = (dset.Tables(0).Rows.Count + dsetVatDet.Tables(0).Rows.Count + MaxLn) / 50

            If RowsPerPage > 1 Then
                ' InStr receives "." as the text to search and RowsPerPage as the text to find. It
                ' returns 0 whenever RowsPerPage is longer than one character, and 0.ToString has
                ' length 1, so Mid keeps only the first character. For "1.62" that is "1", and Ln
                ' is sized 50 + 30 + (1 + 1) * 4 = 88.
                RowsPerPg = Mid(RowsPerPage, 1, InStr(".", RowsPerPage).ToString.Length)
                ReDim Ln(MaxLn + dset.Tables(0).Rows.Count + (CInt(RowsPerPg) + 1) * 4)
            Else
                ReDim Ln(MaxLn + dset.Tables(0).Rows.Count)
            End If

            ' From here the HTML is written strictly in document order. Every opened table is
            ' closed by a matching line further down, so moving a block means moving its closing
            ' tags with it.
            strw.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            strw.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"" >")
            strw.WriteLine("<head>")
            strw.WriteLine("<title>Goods Receive Note Report</title>")

            ' The p rule styles the item and tax cells, h3 the item table headings and h4 the tax
            ' headings.
            strw.WriteLine("<style type  = 'text/css'>")
            strw.WriteLine(" p{ ")
            strw.WriteLine(" font-family:Arial;")
            strw.WriteLine(" font-size:8pt;")
            strw.WriteLine(" margin-top: 1;")
            strw.WriteLine(" margin-bottom:1;")
            strw.WriteLine("}")

            strw.WriteLine("h3{")
            strw.WriteLine("font-family:Arial;")
            strw.WriteLine("font-size:8pt;")
            strw.WriteLine("Font-weight : bold;")
            strw.WriteLine("}")

            strw.WriteLine("h4{")
            strw.WriteLine("font-family:Arial;")
            strw.WriteLine("font-size:10pt;")
            strw.WriteLine("}")

            strw.WriteLine("</style>")

            ' lbl and digit style the total rows, and lblHead styles the header and signature
            ' rows.
            strw.WriteLine("<style type  = 'text/css'>")

            strw.WriteLine(" .lbl{")
            strw.WriteLine(" font-family:Arial;")
            strw.WriteLine(" font-size:8pt; ")
            strw.WriteLine(" color :Blue ;")
            strw.WriteLine(" }")

            strw.WriteLine(" .digit{")
            strw.WriteLine(" font-family:Arial;")
            strw.WriteLine(" font-size:10pt; ")
            strw.WriteLine(" color :Blue ;")
            strw.WriteLine(" }")

            strw.WriteLine(" .Header{")
            strw.WriteLine(" font-family:Arial;")
            strw.WriteLine(" font-size:10pt; ")
            strw.WriteLine(" }")
            strw.WriteLine(" .lblHead{")
            strw.WriteLine(" font-family:Arial;")
            strw.WriteLine(" font-size:10pt; ")
            strw.WriteLine(" }")
            strw.WriteLine(" </style>")

            strw.WriteLine("</head>")
            strw.WriteLine("<body>")
            ' An outer single-column table, 635 pixels wide. Each section below is one of its
            ' rows, and some of those rows hold their own inner table.
            strw.WriteLine(" <table border=""0""  style=""font-family: Courier; width: 635px;"">")
            strw.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px ; "" align=""CENTER""><b>" + dsCname.Tables(0).Rows(0).ItemArray(0) + "</b></td> </tr>")
            ' Each header line written adds one to Pline. The count reached before the item table
            ' decides whether the last item row moves to a new sheet.
            Page += 1
            Pline += 1
            strw.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""CENTER"">" + dsCname.Tables(0).Rows(0).ItemArray(1) + "</td> </tr>")
            Page += 1
            Pline += 1
            strw.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""CENTER"">" + dsCname.Tables(0).Rows(0).ItemArray(2) + "</td> </tr>")
            Page += 1
            Pline += 1

            ' ServerDateTime is printed as it stands; it is not computed here.
            strw.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""Left"">" & "Print-Out Date Time : " & ServerDateTime & "</td> </tr>")

            Page += 1
            Pline += 1
            strw.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px; height: 18px;"" align=""CENTER""><span style=""text-decoration: underline""><strong>Goods Received Note</strong></span></td> </tr>")
            Page += 1
            Pline += 1

            strw.WriteLine(" <tr> ")
            strw.WriteLine(" <td class =""lblHead"" style=""width: 635px; height: 29px"">")
            strw.WriteLine(" <table border=""0"" cellpadding=""0"" cellspacing=""0"" style=""width: 635px""> ")
            Page += 1
            Pline += 1

            Dim sDDT, sDDT1 As String
            ' Column 2 of the header row is the GRN date. An empty value prints as an empty date
            ' instead of being passed to Format.
            If ds.Tables(0).Rows(0).ItemArray(2).ToString = "" Then
                sDDT = ""
            Else
                sDDT = Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
            End If
            strw.WriteLine(" <tr> ")
            ' The GRN number is printed as columns 0 and 1 of the header row joined by a hyphen.
            strw.WriteLine(" <td class =""lblHead"" align=""left"" style=""height: 4px; width: 435px;"">" & "GRN No" & " : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString & "</td> ")
            strw.WriteLine(" <td class =""lblHead"" align=""center""  style=""height: 4px; width: 200px;"">" & "GRN Date" & " : " & sDDT & "</td> ")
            Page += 1
            Pline += 1
            strw.WriteLine(" </tr>")

            If ds.Tables(0).Rows(0).ItemArray(4).ToString = "" Then
                sDDT1 = ""
            Else
                sDDT1 = Format(ds.Tables(0).Rows(0).ItemArray(4), "dd/MM/yyyy")
            End If

            ' The bill row is written when either the bill number or the bill date is present, and
            ' skipped only when both are empty. Pline advances only when the row is written.
            If sDDT1 = "" And ds.Tables(0).Rows(0).ItemArray(3).ToString = "" Then
            Else
                strw.WriteLine(" <tr>")
                strw.WriteLine(" <td class =""lblHead"" align=""left"" style=""width: 435px"">")
                strw.WriteLine(" Bill No" & " : " & ds.Tables(0).Rows(0).ItemArray(3).ToString & " " & "</td>")
                strw.WriteLine(" <td class =""lblHead"" align=""center"" style=""width: 200px"">" & "Bill Date" & " : " & sDDT1 & "</td>")
                strw.WriteLine(" </tr>")
                Page += 1
                Pline += 1
            End If

            ' The party row is skipped when column 5 equals an empty string. This compares the raw
            ' field value, whereas the earlier tests compare its ToString text.
            If ds.Tables(0).Rows(0).ItemArray(5) = "" Then
            Else
                strw.WriteLine(" <tr>")
                strw.WriteLine(" <td class =""lblHead"" align=""left"" style=""width: 635px"" colspan =""2"">")
                strw.WriteLine(" " & "Party Name" & " : " & ds.Tables(0).Rows(0).ItemArray(5).ToString & "" & "")
                strw.WriteLine(" </td>")
                strw.WriteLine(" </tr>")
                Page += 1
                Pline += 1
            End If

            strw.WriteLine(" <tr> ")

            ' PODate holds one formatted MIN date per ds row, at indexes 0 to 100. A GRN with more
            ' than 101 such rows raises an index error, which the Catch reports.
            Dim PODate(100) As String
            For i = 0 To ds.Tables(0).Rows.Count - 1
                If ds.Tables(0).Rows(i).ItemArray(10).ToString = "" Then
                    PODate(i) = ""
                Else
                    PODate(i) = Format(ds.Tables(0).Rows(i).ItemArray(10), "dd/MM/yy")
                End If

                ' Rows with an empty MIN series are skipped. The first row opens the cell with
                ' "MIN No :" and each later row appends ", series-number - date" to it, so all
                ' MINs share one cell and count as a single line however many there are.
                If ds.Tables(0).Rows(i).ItemArray(8) = "" Then
                Else
                    If i = 0 Then
                        strw.WriteLine(" <td class =""lblHead"" align=""left"" style=""height: 4px; width: 100px;"">" & "MIN No" & " : " & ds.Tables(0).Rows(i).ItemArray(8).ToString & "-" & ds.Tables(0).Rows(i).ItemArray(9).ToString & " - " & PODate(i))
                    Else
                        strw.WriteLine("  " & "," & " " & ds.Tables(0).Rows(i).ItemArray(8).ToString & "-" & ds.Tables(0).Rows(i).ItemArray(9).ToString & " - " & PODate(i))
                    End If
                End If
            Next
            ' Closes the MIN cell, which counts as one Pline step.
            strw.WriteLine("</td> ")
            Page += 1
            Pline += 1
            strw.WriteLine(" </tr>")

            strw.WriteLine(" </table>")
            strw.WriteLine(" </td>")
            strw.WriteLine(" </tr>")

            strw.WriteLine(" <tr>")
            strw.WriteLine(" <td style=""width: 635px"">")
            strw.WriteLine(" <table style=""width: 635px""  cellpadding=""0"" cellspacing=""0"">")
            Page += 1
            Pline += 1

            strw.WriteLine(" <tr>")
            ' Nine heading cells. Each detail row writes the same nine values in the same order,
            ' and the page-break branch repeats this block exactly, so a column change must be
            ' made in all three places.
            strw.WriteLine(" <td   style=""height: 13px; width: 15px; border-top: black thin solid; border-bottom: black thin solid; ""><h3>" + "#" + "</h3></td>")
            strw.WriteLine(" <td   style=""width: 50px; height: 13px; border-top: black thin solid; border-bottom: black thin solid;""><h3>" + "ItemNo" + "</h3></td>")
            strw.WriteLine(" <td   style=""height: 13px; width: 300px; border-top: black thin solid; border-bottom: black thin solid;""><h3>" + "&nbsp; ItemName" + "</h3></td>")
            strw.WriteLine(" <td   align=""Left"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 20px; ""><h3>" + "Unit" + "</h3></td>")
            strw.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px; ""><h3>" + "Chal.Qty" + "</h3></td>")
            strw.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>" + "Recd.Qty" + "</h3></td>")
            strw.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>" + "AppQty" + "</h3></td>")
            strw.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>" + "Rate" + "</h3></td>")
            strw.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 80px;""><h3>" + "Amount" + "</h3></td>")
            strw.WriteLine(" </tr>")
            Page += 1
            Pline += 1

            ' One more step is counted here with nothing written. With bill and party rows
            ' present, Pline stands at 13 when the first item row is written.
            Page += 1
            Pline += 1
            ' TAm sums column 14 of every item row. It is printed in the first total row,
            ' separately from the total stored on the GRN.
            Dim TAm As Double
            TAm = 0

            For row = 0 To dset.Tables(0).Rows.Count - 1
                ' The test is true only when the current row is the last one and Pline has reached
                ' 45. A long list therefore runs unbroken, and at most the final row moves to a
                ' new sheet. With bill and party rows present, row k starts at Pline 13 + k, so
                ' the last of 33 rows sees 45 and breaks, while with 32 rows no break happens.
                If ((RecCount = row + 1) And Pline >= 45) Then
                    ' Closes the item table and then the outer table before the page-break
                    ' paragraph. "Contd..." uses Str(no), which puts a space before a positive
                    ' number. The break can happen only once, so no is 1 when printed.
                    strw.WriteLine("</table>")
                    strw.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                    strw.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                    strw.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;" + Str(no) + " Contd...")
                    strw.WriteLine("</td> ")
                    strw.WriteLine("</tr> ")
                    strw.WriteLine("</table>")
                    ' The page-break-after style makes a browser start a new sheet after this
                    ' paragraph when printing. On screen it is just an empty paragraph.
                    strw.WriteLine("<p style = page-break-after:always> </p>")

                    Page += 1
                    Pline += 1
                    no = no + 1

                    Page += 1
                    ' Pline restarts at 7 for the new sheet, not 0. It then rises with the
                    ' repeated header: 8 for the table, 9 for the GRN row, up to 11 with bill and
                    ' party rows, 12 for the item table, 14 after the headings and 15 after the
                    ' final row.
                    Pline = 7

                    ' The continuation sheet repeats the GRN, bill and party rows. It does not
                    ' repeat the company lines, the title or the MIN list.
                    strw.WriteLine(" <table border=""0"" cellpadding=""0"" cellspacing=""0"" style=""width: 635px""> ")
                    Page += 1
                    Pline += 1
                    If ds.Tables(0).Rows(0).ItemArray(2).ToString = "" Then
                        sDDT = ""
                    Else
                        sDDT = Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
                    End If
                    strw.WriteLine(" <tr> ")
                    strw.WriteLine(" <td class =""lblHead"" align=""left"" style=""height: 4px; width: 435px;"">" & "GRN No" & " : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString & "</td> ")
                    strw.WriteLine(" <td class =""lblHead"" align=""center""  style=""height: 4px; width: 200px;"">" & "GRN Date" & " : " & sDDT & "</td> ")
                    Page += 1
                    Pline += 1
                    strw.WriteLine(" </tr>")

                    If ds.Tables(0).Rows(0).ItemArray(4).ToString = "" Then
                        sDDT1 = ""
                    Else
                        sDDT1 = Format(ds.Tables(0).Rows(0).ItemArray(4), "dd/MM/yyyy")
                    End If

                    If sDDT1 = "" And ds.Tables(0).Rows(0).ItemArray(3).ToString = "" Then
                    Else
                        strw.WriteLine(" <tr>")
                        strw.WriteLine(" <td  class =""lblHead"" align=""left"" style=""width: 435px"">")
                        strw.WriteLine(" " & "Bill No" & " : " & ds.Tables(0).Rows(0).ItemArray(3).ToString & " " & "</td>")
                        ' On this sheet the bill date label reads "Date", while the first sheet
                        ' uses "Bill Date".
                        strw.WriteLine(" <td class =""lblHead"" align=""center"" style=""width: 200px"">" & "Date" & " : " & sDDT1 & "</td>")
                        strw.WriteLine(" </tr>")
                        Page += 1
                        Pline += 1
                    End If

                    If ds.Tables(0).Rows(0).ItemArray(5) = "" Then
                    Else
                        strw.WriteLine(" <tr>")
                        strw.WriteLine(" <td class =""lblHead"" align=""left"" style=""width: 635px"" colspan =""2"">")
                        strw.WriteLine(" " & "Party Name" & " : " & ds.Tables(0).Rows(0).ItemArray(5).ToString & "" & "")
                        strw.WriteLine(" </td>")
                        strw.WriteLine(" </tr>")
                        Page += 1
                        Pline += 1
                    End If

                    strw.WriteLine(" </table>")
                    strw.WriteLine(" </td>")
                    strw.WriteLine(" </tr>")

                    strw.WriteLine(" <tr>")
                    strw.WriteLine(" <td style=""width: 635px"">")
                    strw.WriteLine(" <table style=""width: 635px""  cellpadding=""0"" cellspacing=""0"">")
                    Page += 1
                    Pline += 1

                    strw.WriteLine(" <tr>")
                    strw.WriteLine(" <td   style=""height: 13px; width: 15px; border-top: black thin solid; border-bottom: black thin solid; ""><h3>" + "#" + "</h3></td>")
                    strw.WriteLine(" <td   style=""width: 50px; height: 13px; border-top: black thin solid; border-bottom: black thin solid;""><h3>" + "ItemNo" + "</h3></td>")
                    strw.WriteLine(" <td   style=""height: 13px; width: 300px; border-top: black thin solid; border-bottom: black thin solid;""><h3>" + "&nbsp; ItemName" + "</h3></td>")
                    strw.WriteLine(" <td   align=""Left"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 20px; ""><h3>" + "Unit" + "</h3></td>")
                    strw.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px; ""><h3>" + "Chal.Qty" + "</h3></td>")
                    strw.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>" + "Recd.Qty" + "</h3></td>")
                    strw.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>" + "AppQty" + "</h3></td>")
                    strw.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>" + "Rate" + "</h3></td>")
                    strw.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 80px;""><h3>" + "Amount" + "</h3></td>")
                    strw.WriteLine(" </tr>")
                    Page += 1
                    Pline += 1
                    Page += 1
                    Pline += 1
                    strw.WriteLine(" <tr>")
                    ' The final row is written inside the new sheet's table. Its # cell still
                    ' shows row + 1, so numbering continues from the first sheet.
                    strw.WriteLine(" <td style=""height: 15px; width: 15px;""><p>" + (row + 1).ToString + "</p></td>")
                    strw.WriteLine(" <td style=""width: 50px; height: 15px""><p>" + dset.Tables(0).Rows(row).ItemArray(2) + "</p></td>")
                    strw.WriteLine(" <td style=""height: 15px; width: 300px;""><p> &nbsp;&nbsp;" + dset.Tables(0).Rows(row).ItemArray(3) + "</p></td>")
                    strw.WriteLine(" <td align=""right"" style=""width: 20px; height: 15px;"" ><p>" + dset.Tables(0).Rows(row).ItemArray(19).ToString + "</p></td>")
                    ' Quantity, rate and amount values are turned into text first, and VB6.Format
                    ' with "0.00" then shows two decimals, so 12.5 becomes 12.50.
                    strw.WriteLine(" <td align=""right"" style=""width: 60px; height: 15px;"" ><p>" & VB6.Format(dset.Tables(0).Rows(row).ItemArray(4).ToString, "0.00") + "</p></td>")
                    strw.WriteLine(" <td align=""right"" style=""height: 15px; width: 60px;""><p>" & VB6.Format(dset.Tables(0).Rows(row).ItemArray(5).ToString, "0.00") + "</p></td>")
                    strw.WriteLine(" <td align=""right"" style=""width: 60px; height: 15px;""><p>" & VB6.Format(dset.Tables(0).Rows(row).ItemArray(6).ToString, "0.00") + "</p></td>")
                    strw.WriteLine(" <td align=""right"" style=""height: 15px; width: 60px;""><p>" & VB6.Format(dset.Tables(0).Rows(row).ItemArray(7).ToString, "0.00") + "</p></td>")
                    strw.WriteLine(" <td align=""right"" style=""height: 15px; width: 80px;""><p>" & VB6.Format(dset.Tables(0).Rows(row).ItemArray(14).ToString, "0.00") + "</p></td>")
                    strw.WriteLine(" </tr>")
                    Page += 1
                    Pline += 1

                Else
                    ' Ordinary rows write the same nine cells as the break branch, each row adding
                    ' one to Pline.
                    strw.WriteLine(" <tr>")
                    strw.WriteLine(" <td style=""height: 15px; width: 15px;""><p>" + (row + 1).ToString + "</p></td>")
                    strw.WriteLine(" <td style=""width: 50px; height: 15px""><p>" + dset.Tables(0).Rows(row).ItemArray(2) + "</p></td>")
                    strw.WriteLine(" <td style=""height: 15px; width: 300px;""><p> &nbsp;&nbsp;" + dset.Tables(0).Rows(row).ItemArray(3) + "</p></td>")
                    strw.WriteLine(" <td align=""right"" style=""width: 20px; height: 15px;"" ><p>" + dset.Tables(0).Rows(row).ItemArray(19).ToString + "</p></td>")
                    strw.WriteLine(" <td align=""right"" style=""width: 60px; height: 15px;"" ><p>" & VB6.Format(dset.Tables(0).Rows(row).ItemArray(4).ToString, "0.00") + "</p></td>")
                    strw.WriteLine(" <td align=""right"" style=""height: 15px; width: 60px;""><p>" & VB6.Format(dset.Tables(0).Rows(row).ItemArray(5).ToString, "0.00") + "</p></td>")
                    strw.WriteLine(" <td align=""right"" style=""width: 60px; height: 15px;""><p>" & VB6.Format(dset.Tables(0).Rows(row).ItemArray(6).ToString, "0.00") + "</p></td>")
                    strw.WriteLine(" <td align=""right"" style=""height: 15px; width: 60px;""><p>" & VB6.Format(dset.Tables(0).Rows(row).ItemArray(7).ToString, "0.00") + "</p></td>")
                    strw.WriteLine(" <td align=""right"" style=""height: 15px; width: 80px;""><p>" & VB6.Format(dset.Tables(0).Rows(row).ItemArray(14).ToString, "0.00") + "</p></td>")
                    strw.WriteLine(" </tr>")
                    Page += 1
                    Pline += 1
                End If
                ' Runs for every row, including one moved to a new sheet, so TAm covers all item
                ' rows.
                TAm += dset.Tables(0).Rows(row).ItemArray(14)
            Next
            ' Pads the item table with blank rows up to MaxLine. The For limits are read once, so
            ' incrementing Pline inside does not shorten the loop: going from a Pline of 20 to a
            ' MaxLine of 40 writes 21 rows. Nothing is padded when Pline is already at or past
            ' MaxLine.
            If Pline < MaxLine Then
                For i = Pline To MaxLine
                    strw.WriteLine("<tr><td class =""lblHead"">&nbsp</td></tr>")
                    Page += 1
                    Pline += 1
                Next
            End If

            Page += 1
            Pline += 1
            strw.WriteLine(" </table>")
            strw.WriteLine(" </td>")
            strw.WriteLine(" </tr>")

            strw.WriteLine(" <tr>")
            strw.WriteLine(" <td style=""width: 635px"">")
            strw.WriteLine(" <table cellpadding=""0"" cellspacing=""0"" style=""width: 635px"">")

            strw.WriteLine(" <tr>")
            ' The first total row shows TAm twice: as the text returned by ks002Lib.NumToText on
            ' the left, and formatted to two decimals in the right cell. TAm goes through ToString
            ' and back to Double before the call.
            strw.WriteLine(" <td align=""left"" colspan=""4"" class =""lbl"" style=""width: 449px; height: 18px; border-top: black thin solid; border-bottom: black thin solid""><b>Total Amount : </b>" + ks002Lib.NumToText(CType(TAm.ToString, Double)) + "</td>")
            strw.WriteLine(" <td class =""digit"" style=""width: 272px; height: 18px; border-top: black thin solid ; border-bottom: black thin solid"" align=""right""  >" + VB6.Format(TAm.ToString, "0.00") + "</td>")
            strw.WriteLine(" </tr>")
            Page += 1
            Pline += 1

            ' N holds the 28 GRN tax values as text at indexes 0 to 27. Pair k, from 1 to 14, sits
            ' at 2k-2 and 2k-1, so pair 3 is N(4) and N(5). This needs the VatDet query to have
            ' returned a row; otherwise Rows(0) raises an exception that the Catch reports.
            Dim N(28) As String
            Dim j1 As Integer
            j1 = 0
            Dim k1 As Integer = 0
            For k1 = 0 To 13
                ' A pair is blanked only when both of its values are zero, and the tax loop reads
                ' two empty strings as "skip this pair". If only one value is non-zero, both are
                ' kept, so a zero percentage with a non-zero amount still prints.
                If dsetVatDet.Tables(0).Rows(0).ItemArray(j1) = 0 And dsetVatDet.Tables(0).Rows(0).ItemArray(j1 + 1) = 0 Then
                    N(j1) = ""
                    N(j1 + 1) = ""
                Else
                    N(j1) = dsetVatDet.Tables(0).Rows(0).ItemArray(j1).ToString
                    N(j1 + 1) = dsetVatDet.Tables(0).Rows(0).ItemArray(j1 + 1).ToString
                End If
                j1 = j1 + 2
            Next

            Dim a As Integer = 1
            Dim index As Integer = 0
            strw.WriteLine(" <tr>")
            strw.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px; border-bottom: black thin solid""><h4>" + "Tax Name" + "</h4></td>")
            strw.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px; border-bottom: black thin solid""><h4>" + " +/- " + "</h4></td>")
            strw.WriteLine(" <td style=""width: 59px; height: 18px; border-bottom: black thin solid"" align=""right""><h4>" + " % " + "</h4></td>")
            strw.WriteLine(" <td style=""width: 89px; height: 18px; border-bottom: black thin solid"" align=""right""><h4>" + "Amount" + "</h4></td>")
            strw.WriteLine(" <td style=""width: 272px; height: 18px; border-bottom: black thin solid"" align=""Right""><h4>" + "&nbsp;" + "</h4></td>")
            strw.WriteLine(" </tr>")
            Page += 1
            Pline += 1

            ' For each field of the tax layout, column 6 of its row chooses which GRN pair prints.
            ' "1" uses N(0) and N(1), "2" uses N(2) and N(3), and so on up to "14" with N(26) and
            ' N(27). A value outside 1 to 14, or a blanked pair, prints nothing. Columns 2 and 3
            ' of the same row fill the Tax Name and +/- cells.
            For VChk As Integer = 0 To dsetV.Tables(0).Rows.Count - 1
                If dsetV.Tables(0).Rows(VChk).ItemArray(6).ToString = "1" Then
                    If N(0) = "" And N(1) = "" Then
                    Else
                        index = 0
                        a = 1
                        strw.WriteLine(" <tr>")
                        strw.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(2).ToString + "</p></td>")
                        strw.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(3).ToString + "</p></td>")
                        ' Val turns the stored text back into a number so that Format can show it
                        ' with two decimals.
                        strw.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " & Format(Val(N(index)), "0.00") & "</p> </td>")
                        strw.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(N(a)), "0.00") + "</p></td>")
                        strw.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>" + "&nbsp;" + "</p></td>")
                        strw.WriteLine(" </tr>")
                        Page += 1
                        Pline += 1
                    End If
                End If

                ' Each of the fourteen blocks tests column 6 on its own. The values differ, so one
                ' layout row matches at most one block and prints at most one line.
                If dsetV.Tables(0).Rows(VChk).ItemArray(6).ToString = "2" Then
                    If N(2) = "" And N(3) = "" Then
                    Else
                        index = 2
                        a = 3
                        strw.WriteLine(" <tr>")
                        strw.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(2).ToString + "</p></td>")
                        strw.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(3).ToString + "</p></td>")
                        strw.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " & Format(Val(N(index)), "0.00") & "</p> </td>")
                        strw.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(N(a)), "0.00") + "</p></td>")
                        strw.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>" + "&nbsp;" + "</p></td>")
                        strw.WriteLine(" </tr>")
                        Page += 1
                        Pline += 1
                    End If
                End If

                If dsetV.Tables(0).Rows(VChk).ItemArray(6).ToString = "3" Then
                    If N(4) = "" And N(5) = "" Then
                    Else
                        index = 4
                        a = 5
                        strw.WriteLine(" <tr>")
                        strw.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(2).ToString + "</p></td>")
                        strw.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(3).ToString + "</p></td>")
                        strw.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " & Format(Val(N(index)), "0.00") & "</p> </td>")
                        strw.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(N(a)), "0.00") + "</p></td>")
                        strw.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>" + "&nbsp;" + "</p></td>")
                        strw.WriteLine(" </tr>")
                        Page += 1
                        Pline += 1
                    End If
                End If

                If dsetV.Tables(0).Rows(VChk).ItemArray(6).ToString = "4" Then
                    If N(6) = "" And N(7) = "" Then
                    Else
                        index = 6
                        a = 7
                        strw.WriteLine(" <tr>")
                        strw.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(2).ToString + "</p></td>")
                        strw.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(3).ToString + "</p></td>")
                        strw.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " & Format(Val(N(index)), "0.00") & "</p> </td>")
                        strw.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(N(a)), "0.00") + "</p></td>")
                        strw.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>" + "&nbsp;" + "</p></td>")
                        strw.WriteLine(" </tr>")
                        Page += 1
                        Pline += 1
                    End If
                End If

                If dsetV.Tables(0).Rows(VChk).ItemArray(6).ToString = "5" Then
                    If N(8) = "" And N(9) = "" Then
                    Else
                        index = 8
                        a = 9
                        strw.WriteLine(" <tr>")
                        strw.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(2).ToString + "</p></td>")
                        strw.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(3).ToString + "</p></td>")
                        strw.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " & Format(Val(N(index)), "0.00") & "</p> </td>")
                        strw.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(N(a)), "0.00") + "</p></td>")
                        strw.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>" + "&nbsp;" + "</p></td>")
                        strw.WriteLine(" </tr>")
                        Page += 1
                        Pline += 1
                    End If
                End If

                If dsetV.Tables(0).Rows(VChk).ItemArray(6).ToString = "6" Then
                    If N(10) = "" And N(11) = "" Then
                    Else
                        index = 10
                        a = 11
                        strw.WriteLine(" <tr>")
                        strw.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(2).ToString + "</p></td>")
                        strw.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(3).ToString + "</p></td>")
                        strw.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " & Format(Val(N(index)), "0.00") & "</p> </td>")
                        strw.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(N(a)), "0.00") + "</p></td>")
                        strw.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>" + "&nbsp;" + "</p></td>")
                        strw.WriteLine(" </tr>")
                        Page += 1
                        Pline += 1
                    End If
                End If

                If dsetV.Tables(0).Rows(VChk).ItemArray(6).ToString = "7" Then
                    If N(12) = "" And N(13) = "" Then
                    Else
                        index = 12
                        a = 13
                        strw.WriteLine(" <tr>")
                        strw.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(2).ToString + "</p></td>")
                        strw.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(3).ToString + "</p></td>")
                        strw.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " & Format(Val(N(index)), "0.00") & "</p> </td>")
                        strw.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(N(a)), "0.00") + "</p></td>")
                        strw.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>" + "&nbsp;" + "</p></td>")
                        strw.WriteLine(" </tr>")
                        Page += 1
                        Pline += 1
                    End If
                End If

                If dsetV.Tables(0).Rows(VChk).ItemArray(6).ToString = "8" Then
                    If N(14) = "" And N(15) = "" Then
                    Else
                        index = 14
                        a = 15
                        strw.WriteLine(" <tr>")
                        strw.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(2).ToString + "</p></td>")
                        strw.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(3).ToString + "</p></td>")
                        strw.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " & Format(Val(N(index)), "0.00") & "</p> </td>")
                        strw.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(N(a)), "0.00") + "</p></td>")
                        strw.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>" + "&nbsp;" + "</p></td>")
                        strw.WriteLine(" </tr>")
                        Page += 1
                        Pline += 1
                    End If
                End If

                If dsetV.Tables(0).Rows(VChk).ItemArray(6).ToString = "9" Then
                    If N(16) = "" And N(17) = "" Then
                    Else
                        index = 16
                        a = 17
                        strw.WriteLine(" <tr>")
                        strw.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(2).ToString + "</p></td>")
                        strw.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(3).ToString + "</p></td>")
                        strw.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " & Format(Val(N(index)), "0.00") & "</p> </td>")
                        strw.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(N(a)), "0.00") + "</p></td>")
                        strw.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>" + "&nbsp;" + "</p></td>")
                        strw.WriteLine(" </tr>")
                        Page += 1
                        Pline += 1
                    End If
                End If


                ' From "10" onward the text has two digits. The ToString comparison is exact, so a
                ' stored value whose text is "10.00" or has spaces matches no block.
                If dsetV.Tables(0).Rows(VChk).ItemArray(6).ToString = "10" Then
                    If N(18) = "" And N(19) = "" Then
                    Else
                        index = 18
                        a = 19
                        strw.WriteLine(" <tr>")
                        strw.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(2).ToString + "</p></td>")
                        strw.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(3).ToString + "</p></td>")
                        strw.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " & Format(Val(N(index)), "0.00") & "</p> </td>")
                        strw.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(N(a)), "0.00") + "</p></td>")
                        strw.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>" + "&nbsp;" + "</p></td>")
                        strw.WriteLine(" </tr>")
                        Page += 1
                        Pline += 1
                    End If
                End If

                If dsetV.Tables(0).Rows(VChk).ItemArray(6).ToString = "11" Then
                    If N(20) = "" And N(21) = "" Then
                    Else
                        index = 20
                        a = 21
                        strw.WriteLine(" <tr>")
                        strw.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(2).ToString + "</p></td>")
                        strw.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(3).ToString + "</p></td>")
                        strw.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " & Format(Val(N(index)), "0.00") & "</p> </td>")
                        strw.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(N(a)), "0.00") + "</p></td>")
                        strw.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>" + "&nbsp;" + "</p></td>")
                        strw.WriteLine(" </tr>")
                        Page += 1
                        Pline += 1
                    End If
                End If

                If dsetV.Tables(0).Rows(VChk).ItemArray(6).ToString = "12" Then
                    If N(22) = "" And N(23) = "" Then
                    Else
                        index = 22
                        a = 23
                        strw.WriteLine(" <tr>")
                        strw.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(2).ToString + "</p></td>")
                        strw.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(3).ToString + "</p></td>")
                        strw.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " & Format(Val(N(index)), "0.00") & "</p> </td>")
                        strw.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(N(a)), "0.00") + "</p></td>")
                        strw.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>" + "&nbsp;" + "</p></td>")
                        strw.WriteLine(" </tr>")
                        Page += 1
                        Pline += 1
                    End If
                End If

                If dsetV.Tables(0).Rows(VChk).ItemArray(6).ToString = "13" Then
                    If N(24) = "" And N(25) = "" Then
                    Else
                        index = 24
                        a = 25
                        strw.WriteLine(" <tr>")
                        strw.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(2).ToString + "</p></td>")
                        strw.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(3).ToString + "</p></td>")
                        strw.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " & Format(Val(N(index)), "0.00") & "</p> </td>")
                        strw.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(N(a)), "0.00") + "</p></td>")
                        strw.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>" + "&nbsp;" + "</p></td>")
                        strw.WriteLine(" </tr>")
                        Page += 1
                        Pline += 1
                    End If
                End If

                ' The last block maps "14" to the last pair, N(26) and N(27). Any values after
                ' index 27 are never read.
                If dsetV.Tables(0).Rows(VChk).ItemArray(6).ToString = "14" Then
                    If N(26) = "" And N(27) = "" Then
                    Else
                        index = 26
                        a = 27
                        strw.WriteLine(" <tr>")
                        strw.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(2).ToString + "</p></td>")
                        strw.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(VChk).ItemArray(3).ToString + "</p></td>")
                        strw.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " & Format(Val(N(index)), "0.00") & "</p> </td>")
                        strw.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(N(a)), "0.00") + "</p></td>")
                        strw.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>" + "&nbsp;" + "</p></td>")
                        strw.WriteLine(" </tr>")
                        Page += 1
                        Pline += 1
                    End If
                End If
            Next

            strw.WriteLine(" <tr> ")
            ' The second total row prints the total stored on the GRN, column 6 of the header row,
            ' not TAm. The two totals come from different sources and are printed side by side in
            ' separate rows.
            strw.WriteLine(" <td align=""left"" colspan=""4"" class =""lbl"" style=""width: 449px; height: 18px; border-bottom: black thin solid;border-Top: black thin solid""><b>Total Amount : </b>" + ks002Lib.NumToText(CType(ds.Tables(0).Rows(0).ItemArray(6), Double)) + "</td>")
            strw.WriteLine(" <td class =""digit"" style=""width: 272px; height: 18px;border-bottom: black thin solid;border-Top: black thin solid;border-Top: black thin solid"" align=""right""  >" + VB6.Format(ds.Tables(0).Rows(0).ItemArray(6).ToString, "0.00") + "</td>")
            strw.WriteLine(" </tr>")
            Page += 1
            Pline += 1

            strw.WriteLine(" <tr> ")
            ' Passing amount comes from column 7 and bill amount from column 12, using the same
            ' two-cell layout. Only the bill amount goes through NullNum before NumToText.
            strw.WriteLine(" <td align=""left"" colspan=""4"" class =""lbl"" style=""width: 449px; height: 18px; border-bottom: black thin solid""><b>Passing Amount : </b>" + ks002Lib.NumToText(CType(ds.Tables(0).Rows(0).ItemArray(7), Double)) + "</td>")
            strw.WriteLine(" <td class =""digit"" style=""width: 272px; height: 18px;border-bottom: black thin solid"" align=""right""  >" + VB6.Format(ds.Tables(0).Rows(0).ItemArray(7).ToString, "0.00") + "</td>")
            strw.WriteLine(" </tr>")
            Page += 1
            Pline += 1

            strw.WriteLine(" <tr> ")
            strw.WriteLine(" <td align=""left"" colspan=""4"" class =""lbl"" style=""width: 449px; height: 18px; border-bottom: black thin solid""><b>Bill Amount : </b>" + ks002Lib.NumToText(NullNum(ds.Tables(0).Rows(0).ItemArray(12))) + "</td>")
            strw.WriteLine(" <td class =""digit"" style=""width: 272px; height: 18px;border-bottom: black thin solid"" align=""right""  >" + VB6.Format(ds.Tables(0).Rows(0).ItemArray(12).ToString, "0.00") + "</td>")
            strw.WriteLine(" </tr>")
            Page += 1
            Pline += 1

            strw.WriteLine(" </table>")
            strw.WriteLine(" </td>")
            strw.WriteLine(" </tr>")
            strw.WriteLine(" <tr>")
            ' Two empty rows leave space above the signature line.
            strw.WriteLine(" <td class =""lblHead"" style=""width: 635px"">&nbsp</td>")
            strw.WriteLine(" </tr>")
            Page += 1
            Pline += 1

            strw.WriteLine(" <tr>")
            strw.WriteLine(" <td class =""lblHead"" style=""width: 635px"">&nbsp</td>")
            strw.WriteLine(" </tr>")
            Page += 1
            Pline += 1

            strw.WriteLine(" <tr>")
            strw.WriteLine(" <td class =""lblHead"" style=""height: 18px; border-bottom:black thin solid ; width: 635px;"" align=""left"" >&nbsp;&nbsp;(Prepaired By)&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;(Store In-Charge)&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;(Authorised Sign.)&nbsp;&nbsp;</td>")
            strw.WriteLine(" </tr>")

            strw.WriteLine("</table>")
            strw.WriteLine("</body>")
            strw.WriteLine("</html>")
            ' Resets the line counters so the next preview starts from zero.
            Page = 0
            Pline = 0
            ' Closing flushes the buffered HTML to disk. iERepoFileName is set and FrmBrowser
            ' shown only after that.
            strw.Close()
            iERepoFileName = "C:\Temp1\GRN1.html"
            FrmBrowser.Show()

        Catch ex As Exception
            ' Closing here releases the file even when writing stopped midway, so the next run can
            ' open the same path again. ex.ToString shows the exception type, message and stack
            ' trace.
            If strw IsNot Nothing Then strw.Close()
            MsgBox(ex.ToString)
        End Try

    End Sub
End Class
End Namespace
