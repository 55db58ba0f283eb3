' Builds a printable HTML goods received note for one entry and writes it to the writer f2, using
' the shared connection cn and several form fields and controls as working state between steps. It
' first reloads the entry's date and commodity into mtbgrndate and cmbcomd. It then refills
' CheckedListBox1 with the entry's own inspection entries, checked, and the supplier's pending
' inspections, unchecked, and turns the checked series and number pairs into a parameterised
' filter for the item query. The commodity then selects the tax-field layout in force on the GRN
' date, which decides which of the 14 stored tax percent and amount pairs get printed. Output runs
' in a fixed order: company heading, GRN details, item rows with at most one page break, blank
' padding up to MaxLine, item total, tax rows, stored total and passing amount, and signature
' captions. Pline counts printed lines across this whole sequence and drives both the page break
' and the padding.
Option Strict Off
Option Explicit On

Imports System
Imports System.Drawing.Image
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Data
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Array

Namespace Inventory
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Writes one goods received note as HTML to f2 for entry GRNCode. f2 is written here but
    ''' neither opened nor closed, so the caller must supply an open writer and finish it. partyName is
    ''' matched against the supplier ledger name, and grndt is the cutoff date for pending
    ''' inspections. The method returns early, having written nothing, when no entry is checked, the
    ''' commodity is not found, or no item rows come back.
    ''' </summary>
    Sub PrintPreviewHtml1(ByVal GRNCode As Integer, ByVal partyName As String, ByVal grndt As String)

        ' Holds the clause being built for one of the two filter lists before it is appended to
        ' hfqry1.
        Dim whr As String

        Dim fdat As String
        Dim tdat As String
        Dim temp As String
        Dim pos As Integer
        Dim temp1 As String

        Dim mdate As String

        Dim totalrecord As Integer
        Dim MaxRecord As Integer

        ' Master id of the commodity named in cmbcomd; it picks the tax layout, and the method
        ' stops if no id is found.
        Dim commcmbid As Integer

        ' Page number printed beside "Contd..." when the item table breaks onto a second page.
        Dim NewPage As Integer
        ' Number of item rows; the item loop compares against it to recognise the last row.
        Dim NewMaxBody As Integer
        Dim temp2 As String
        Dim i, j As Integer
        Dim MyArray() As String
        Dim Mystr As String
        ' Running sum of the item amounts, printed as the first Total Amount.
        Dim a As Double

        Dim k, I3, cc, cntr, chkIdx, iii As Integer
        Dim Result, j1, s As String
        Dim MYAr2() As String
        ' Collects the @IcNo and @IcSeries parameters while the filter text is built; they are
        ' attached to the item query only after that text is finished. A new list is made on each
        ' call, so no parameter from an earlier run is carried over.
        Dim icParams As New System.Collections.Generic.List(Of SqlParameter)


        Try

            totalrecord = 0
            ' Pline is a field rather than a local, so it is reset here; otherwise the page-break
            ' and padding tests would continue from a previous print's count.
            Pline = 0
            NewPage = 1

            MaxRecord = 50

            ReDim MyArray(MaxRecord)

            ' Header query for the entry; only column 3 (GRN date) and column 11 (commodity name)
            ' are used. The inner joins drop the row if the supplier, preparer or commodity master
            ' row is missing, leaving the two controls unchanged.
            sql = "SELECT TrnGRN.EntNo, TrnGRN.Series, TrnGRN.CdGRNNo, TrnGRN.GRNDt, MstLedger.LedNmE, TrnGRN.BillNo, TrnGRN.BillDt, TrnGRN.Remks, MstEmp.empnm, TrnGRN.Amt, TrnGRN.TotAmt, MstGen.Name, TrnGRN.ItoI, TrnGRN.AssVal, TrnGRN.RndOff, TrnGRN.PassingAmt, TrnGRN.BillType,TrnGRN.RegCol, TrnGRN.GRNEncloseStatus FROM TrnGRN INNER JOIN MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed INNER JOIN MstEmp ON TrnGRN.CdPreparedBy = MstEmp.empid INNER JOIN MstGen ON TrnGRN.CdComd = MstGen.MstID where TrnGRN.EntNo = '" & GRNCode.ToString & "' AND MstGen.MstName = 'COMMODITY'"
            cmd = New SqlCommand(sql, cn)
            ' cn is shared and an earlier step may have left it open; Close on a closed
            ' SqlConnection does nothing, while Open on an open one throws, so closing first
            ' always leaves it freshly open.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            ' Only the first row is read. With no row, mtbgrndate and cmbcomd keep their earlier
            ' text, which still feeds the commodity and tax lookups further down.
            If dr.Read() Then
                If Not Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                    ' The masked box carries the GRN date to the tax lookup, which later reads it
                    ' back from this text.
                    mtbgrndate.Text = dr.GetDateTime(3).Date
                End If
                If Not Convert.ToString(dr.GetValue(11)) = " " And Not dr.IsDBNull(11) Then
                    ' cmbcomd.Text is later passed as @Comd to find the commodity's master id.
                    cmbcomd.Text = dr.GetString(11)
                End If
            End If
            cn.Close()
            ' Company heading for the current branchno; only columns 0 to 2 of row 0 are printed.
            ' Fill opens and closes cn itself when it finds it closed.
            adp = New SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo='" & branchno & "'", cn)
            ' Reset drops tables and schema from a previous call, so Tables(0) below is this
            ' fill's result.
            dsCname.Reset()


            adp.Fill(dsCname, "Cmpny")

            ' Columns used later: 1 GRN number, 2 GRN date, 3 bill number, 4 bill date, 5 party
            ' name, 6 TotAmt, 7 PassingAmt. Only rows marked 'C' for this branch qualify; if none
            ' does, the later Rows(0) reads throw into the Catch.
            sql = "SELECT TrnGRN.Series, TrnGRN.CdGRNNo, TrnGRN.GRNDt, TrnGRN.BillNo, TrnGRN.BillDt, MstLedger.LedNmE AS PartyName, TrnGRN.TotAmt,TrnGRN.PassingAmt FROM TrnGRN INNER JOIN MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed WHERE TrnGRN.IsEditDel = 'C' AND TrnGRN.Branchno = '" & branchno.ToString & "' AND TrnGRN.EntNo = '" & GRNCode.ToString & "'"
            adp = New SqlDataAdapter(sql, cn)
            ds.Reset()
            adp.Fill(ds, "TrnGRN")

            ' The entry's own inspection numbers, taken from its lines; DISTINCT lists each once.
            sql = "SELECT DISTINCT ICNO FROM TrnGRNL where EntNo = '" & GRNCode.ToString & "'"

            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            ' Clearing first makes positions start at 0 in the order added, which the index-based
            ' checking and both filter loops rely on.
            CheckedListBox1.Items.Clear()
            j = 0
            While dr.Read()
                CheckedListBox1.Items.Add(dr.GetString(0))
                ' j is the position of the item just added, so each of the entry's own inspections
                ' is ticked.
                CheckedListBox1.SetItemChecked(j, True)
                j = j + 1
            End While
            cn.Close()

            ' grndt is reformatted as day, abbreviated month and year and passed as @GrnDt; tdat
            ' is reused later for the bill date text.
            tdat = Microsoft.VisualBasic.Compatibility.VB6.Format(grndt, "dd/mmm/yyyy")

            ' Pending inspections for the same supplier, matched by ledger name through the MIN,
            ' dated on or before the cutoff, marked 'C', with GRNStatus '0' and in this branch.
            ' ORDER BY AutoNo fixes their order in the list.
            sql = "SELECT TrnInspection.ICSeries, TrnInspection.CdICNo FROM TrnInspection INNER JOIN TrnMIN ON TrnInspection.MinEntNo = TrnMIN.EntNo INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed where TrnInspection.ICDate <= CONVERT(DateTime, @GrnDt, 102) AND " & _
                  "TrnInspection.IsEditDel = 'C' AND MstLedger.LedNmE = @EmpNm AND TrnInspection.GRNStatus = '0' and TrnInspection.Branch='" & branchno.ToString & "' ORDER BY TrnInspection.AutoNo"



            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@EmpNm", partyName.ToString)
            cmd.Parameters.AddWithValue("@GrnDt", tdat)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            ' Numbering continues after the entry's own items, so SetItemChecked below addresses
            ' the item just added.
            i = j
            While dr.Read()
                ' Text is series, one space, then number (series "A" and number 15 give "A 15").
                ' The two filter loops split on that space, so this layout must be kept.
                CheckedListBox1.Items.Add(dr.GetString(0).ToString + " " + dr.GetInt64(1).ToString)

                CheckedListBox1.SetItemChecked(i, False)
                i = i + 1
            End While
            cn.Close()
            ' Runs the same query again only to count rows: each row re-ticks the next position
            ' from 0. Those positions are the entry's own inspections because they were added
            ' before the pending ones.
            sql = "SELECT DISTINCT ICNO FROM TrnGRNL where EntNo = '" & GRNCode.ToString & "'"

            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()

            chkIdx = 0
            While dr.Read()

                CheckedListBox1.SetItemChecked(chkIdx, True)
                chkIdx = chkIdx + 1
            End While
            cn.Close()


            ' Total number of list entries; both filter loops walk every position and act only on
            ' ticked ones.
            k = CheckedListBox1.Items.Count


            ' Within this method only the entry's own inspections get ticked, so zero here means
            ' TrnGRNL returned no lines for GRNCode. The method then stops before anything is
            ' written to f2.
            j = CheckedListBox1.CheckedItems.Count
            If j = 0 Then
                MsgBox("Please Checked Atleast One Indent No.", MsgBoxStyle.OkOnly, MsgTitle)
                CheckedListBox1.Focus()
                Exit Sub
            End If


            cc = 0
            I3 = 0
            cntr = 0
            ' hfqry1 is a field that is appended to below, so clearing it keeps an earlier call's
            ' clause out of this query.
            hfqry1 = ""
            If hfqry1 = "" Then
                whr = "  where dbo.TrnInspection.CdICNo in("
            Else
                whr = "  where dbo.TrnInspection.CdICNo in("
            End If

            ' Walks every position and adds one CASE term per ticked entry. Parameter names carry
            ' the list position, so unticked gaps are harmless and names stay unique.
            For I3 = 0 To k - 1
                If I3 <= k Then
                    If CheckedListBox1.GetItemChecked(I3) = True Then

                        ' Each ticked entry must read series, space, number; with no space
                        ' MYAr2(1) is out of range and the Catch reports the exception.
                        Result = CheckedListBox1.Items(I3).ToString
                        MYAr2 = Result.Split(" ")
                        j1 = MYAr2(1)
                        If hfqry1 = "" Then
                            ' For a given row, CASE returns @IcNoN only when the row's series
                            ' equals @IcSeriesN and NULL otherwise. NULL never matches IN, so a
                            ' number counts only beside its own series.
                            whr = whr & "CASE WHEN dbo.TrnInspection.ICSeries = @IcSeries" & I3 & " THEN @IcNo" & I3 & " END,"
                        Else
                            whr = whr & "CASE WHEN dbo.TrnInspection.ICSeries = @IcSeries" & I3 & " THEN @IcNo" & I3 & " END,"
                        End If
                        ' Only the number parameter is created here. Its partner @IcSeriesN comes
                        ' from the second loop with the same suffix, which works because both
                        ' loops test the same ticked positions and nothing changes the ticks in
                        ' between.
                        icParams.Add(New SqlParameter("@IcNo" & I3, CObj(Trim(j1))))
                    End If
                End If
            Next
            ' With "A 12" ticked at position 0 and "B 7" at position 3, whr ends as "where
            ' dbo.TrnInspection.CdICNo in(CASE WHEN ... @IcSeries0 THEN @IcNo0 END,CASE WHEN ...
            ' @IcSeries3 THEN @IcNo3 END )".
            If CheckedListBox1.CheckedItems.Count > 0 Then
                ' Drops the trailing comma, e.g. "in(x,y," becomes "in(x,y )".
                ' Cutting one character relies on at least one entry having been appended, which
                ' the count check above ensures.
                whr = Strings.Left(whr, Len(whr) - 1)
                whr = whr + " )"
                hfqry1 = hfqry1 + whr

            End If

            ' By now hfqry1 already holds the number list, because the check above guarantees at
            ' least one checked entry. So this list always joins with AND. Each number in the
            ' first list only matches together with its own entry's series, so a row qualifies
            ' only as one of the exact pairs that were checked.
            If hfqry1 = "" Then
                whr = "  where dbo.TrnInspection.ICSeries in("
            Else
                whr = "  AND dbo.TrnInspection.ICSeries in("
            End If

            ' Second pass over the same ticked positions builds the series list and creates the
            ' @IcSeries parameters used by the CASE terms above.
            For I3 = 0 To k - 1
                If I3 <= k Then
                    If CheckedListBox1.GetItemChecked(I3) = True Then

                        Result = CheckedListBox1.Items(I3).ToString
                        MYAr2 = Result.Split(" ")
                        ' The series is the text before the first space, trimmed when stored as
                        ' the parameter value.
                        s = MYAr2(0)
                        If hfqry1 = "" Then
                            whr = whr & "@IcSeries" & I3 & ","
                        Else
                            whr = whr & "@IcSeries" & I3 & ","
                        End If
                        icParams.Add(New SqlParameter("@IcSeries" & I3, CObj(Trim(s))))
                    End If
                End If
            Next
            If CheckedListBox1.CheckedItems.Count > 0 Then
                ' For the same example this part reads " AND dbo.TrnInspection.ICSeries
                ' in(@IcSeries0,@IcSeries3 )" and is appended after the number list.
                whr = Strings.Left(whr, Len(whr) - 1)
                whr = whr + " )"
                hfqry1 = hfqry1 + whr
            End If


            ' hfqry1 supplies the WHERE keyword, so the fixed conditions that follow begin with
            ' AND. Rows without a matching PO line (same PO entry and item), location or unit
            ' master row are dropped. Columns read later: 2 item number, 3 name, 4 challan qty, 5
            ' received qty, 6 approved qty, 7 rate, 14 amount, 18 unit.
            sql = "SELECT TrnInspection.ICSeries, TrnInspection.CdICNo, MstItm.ItemNo, MstItm.ItemNmE, TrnMINL.ChlnQty, TrnMINL.RecdQty, TrnMINL.Approvedqty, TrnMINL.Rate, TrnMINL.DisPer, TrnMINL.DisAmt, TrnMINL.VatPer, TrnMINL.VatAmt, TrnMINL.AVatPer, TrnMINL.AVatAmt, TrnMINL.Amount, TrnInspection.EntNo AS InspectionEntNo, TrnPOL.Rate AS PORate, TrnMINL.AutoNo, MstItm.Unit AS Unit FROM MstItm INNER JOIN TrnMINL ON MstItm.CdItem = TrnMINL.CdItem INNER JOIN TrnInspection ON TrnMINL.EntNo = TrnInspection.MinEntNo INNER JOIN MstGen ON TrnMINL.CdLocation = MstGen.MstID INNER JOIN MstGen MstGen_1 ON TrnMINL.CdPurUnit = MstGen_1.MstID INNER JOIN TrnPOL ON TrnMINL.POEntNo = TrnPOL.EntNo AND TrnMINL.CdItem = TrnPOL.CdItem " & hfqry1 & " AND TrnMINL.ISEDITDEL='C' AND TrnInspection.IsEditDel = 'C' AND MstGen.MstName = 'LOCATION' AND MstGen_1.MstName = 'UNIT' and TrnInspection.Branch='" & branchno.ToString & "' ORDER BY TrnMINL.AutoNo"
            adp = New SqlDataAdapter(sql, cn)
            ' The parameters are attached only now because the adapter's SelectCommand exists only
            ' once the adapter is created from the finished text.
            For Each icParam As SqlParameter In icParams
                adp.SelectCommand.Parameters.Add(icParam)
            Next
            ' Reset clears any earlier call's rows, so the empty check below reflects this query
            ' only.
            dset.Reset()
            adp.Fill(dset, "TrnMINL")
            cn.Close()

            cn.Open()
            ' Looks up the commodity id by the name now in cmbcomd. With duplicate names, ORDER BY
            ' Mstid and a single Read take the lowest id.
            cmd = New SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @Comd Order by Mstid ", cn)
            cmd.Parameters.AddWithValue("@Comd", cmbcomd.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read() Then

                commcmbid = dr.GetInt32(0)
            Else
                ' No matching commodity ends the method silently: no message, and nothing has been
                ' written to f2 yet.
                dr.Close() : cn.Close() : Exit Sub

            End If
            cn.Close()


            ' "/  /" is the masked box's text with no date entered; mdate then stays empty.
            If mtbgrndate.Text.Trim = "/  /" Then
                mdate = ""
            Else
                ' Parses the box text back into a date and writes it with an abbreviated month
                ' name for the SQL literal below.
                mdate = Convert.ToString(Format(Convert.ToDateTime(mtbgrndate.Text), "dd/MMM/yyyy"))
            End If

            ' Chooses the newest MstComTax entry for the commodity whose Effdt is on or before the
            ' GRN date, then lists that entry's tax fields in DOrder. Later code reads column 6 of
            ' each row as a slot number 1 to 14, column 2 as the tax name and column 3 as the +/-
            ' sign. If no entry is in force, no rows come back and no tax lines are printed.
            Mystr = " SELECT MstTaxFeild.*, MstTaxFeildM.TaxName1 AS tname,MstTaxFeildM.Taxper1 AS ReportString " & _
                      " FROM MstTaxFeild INNER JOIN MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno " & _
                      " WHERE MstTaxFeild.EntNo =  (SELECT TOP 1 Entno FROM MstComTax WHERE Mstid = '" & Convert.ToString(commcmbid) & "'  AND Effdt <= '" & mdate & "' ORDER BY EffDt DESC ) " & _
                      " ORDER BY MstTaxFeild.DOrder "

            adp = New SqlDataAdapter(Mystr, cn)
            dsetV.Reset()

            adp.Fill(dsetV, "TrnV")


            ' The 28 columns alternate percent and amount, so index 2(n-1) is Tpn and 2n-1 is Tan.
            ' Row 0 must exist, because the tax loop below reads it.
            adp = New SqlDataAdapter("SELECT Tp1, Ta1, Tp2, Ta2, Tp3, Ta3, Tp4, Ta4, Tp5, Ta5, Tp6, Ta6,Tp7, Ta7, Tp8, Ta8, Tp9, Ta9, Tp10, Ta10, Tp11, Ta11, Tp12, Ta12, Tp13, Ta13, Tp14, Ta14 FROM dbo.TrnGRN A WHERE (EntNo = '" & GRNCode.ToString & "') AND (Branchno = '" & branchno & "') AND  (IsEditDel = 'C')", cn)
            dsetVatDet.Reset()
            adp.Fill(dsetVatDet, "VatDet")

            ' All queries have run by now; an empty item result stops the method with a message
            ' before anything reaches f2.
            If (dset.Tables(0).Rows.Count = 0) Then
                MsgBox("No Data Found.")
                Exit Sub
            End If

            NewMaxBody = dset.Tables(0).Rows.Count

            temp1 = CStr(((dset.Tables(0).Rows.Count + dsetVatDet.Tables(0).Rows.Count + MaxRecord) / 50))


            If temp1 > 1 Then
                temp = temp1
                pos = InStr(".", temp1)
                temp2 = Mid(temp, 1, pos.ToString.Length)
                ReDim MyArray(MaxRecord + dset.Tables(0).Rows.Count + ((CInt(temp2) + 1) * 4))
            Else
                ReDim MyArray(MaxRecord + dset.Tables(0).Rows.Count)
            End If

            ' Everything from here is written straight to f2. An exception after this point leaves
            ' the HTML written so far in the writer.
            f2.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            f2.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"" >")
            f2.WriteLine("<head>")
            f2.WriteLine("<title>Goods Receive Note Report</title>")
            f2.WriteLine("<style type  = 'text/css'>")
            f2.WriteLine(" p{ ")
            f2.WriteLine(" font-family:Arial;")
            f2.WriteLine(" font-size:8pt;")
            f2.WriteLine(" margin-top: 1;")
            f2.WriteLine(" margin-bottom:1;")
            f2.WriteLine("}")
            f2.WriteLine("h3{")
            f2.WriteLine("font-family:Arial;")
            f2.WriteLine("font-size:8pt;")
            f2.WriteLine("Font-weight : bold;")
            f2.WriteLine("}")
            f2.WriteLine("h4{")
            f2.WriteLine("font-family:Arial;")
            f2.WriteLine("font-size:10pt;")
            f2.WriteLine("}")
            f2.WriteLine("</style>")
            f2.WriteLine("<style type  = 'text/css'>")
            f2.WriteLine(" .lbl{")
            f2.WriteLine(" font-family:Arial;")
            f2.WriteLine(" font-size:8pt; ")
            f2.WriteLine(" color :Blue ;")
            f2.WriteLine(" }")
            f2.WriteLine(" .digit{")
            f2.WriteLine(" font-family:Arial;")
            f2.WriteLine(" font-size:10pt; ")
            f2.WriteLine(" color :Blue ;")
            f2.WriteLine(" }")
            f2.WriteLine(" .Header{")
            f2.WriteLine(" font-family:Arial;")
            f2.WriteLine(" font-size:10pt; ")
            f2.WriteLine(" }")
            f2.WriteLine(" .lblHead{")
            f2.WriteLine(" font-family:Arial;")
            f2.WriteLine(" font-size:10pt; ")
            f2.WriteLine(" }")
            f2.WriteLine(" </style>")
            f2.WriteLine("</head>")
            f2.WriteLine("<body>")
            ' Each section below (heading, details, items, totals, signatures) is a row of this
            ' 635px outer table, with nested tables inside.
            f2.WriteLine(" <table border=""0""  style=""font-family: Courier; width: 635px;"">")


            ' Each heading line adds one to Pline. The five lines here plus the details table
            ' bring it to 12 before the first item when both the bill and party rows print.
            f2.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px ; "" align=""CENTER""><b>" + dsCname.Tables(0).Rows(0).ItemArray(0) + "</b></td> </tr>")
            totalrecord = totalrecord + 1
            Pline = Pline + 1
            f2.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""CENTER"">" + dsCname.Tables(0).Rows(0).ItemArray(1) + "</td> </tr>")
            totalrecord = totalrecord + 1
            Pline = Pline + 1
            f2.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""CENTER"">" + dsCname.Tables(0).Rows(0).ItemArray(2) + "</td> </tr>")
            totalrecord = totalrecord + 1
            Pline = Pline + 1
            ' ServerDateTime is printed as it stands, as the print-out stamp.
            f2.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""Left"">Print-Out Date Time : " & ServerDateTime & "</td> </tr>")
            totalrecord = totalrecord + 1
            Pline = Pline + 1
            f2.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px; height: 18px;"" align=""CENTER""><span style=""text-decoration: underline""><strong>Goods Received Note</strong></span></td> </tr>")
            totalrecord = totalrecord + 1
            Pline = Pline + 1

            f2.WriteLine(" <tr> ")
            f2.WriteLine(" <td class =""lblHead"" style=""width: 635px; height: 29px"">")

            f2.WriteLine(" <table border=""0"" cellpadding=""0"" cellspacing=""0"" style=""width: 635px""> ")
            totalrecord = totalrecord + 1
            Pline = Pline + 1


            ' An empty GRN date prints blank; otherwise it appears as day/month/year in digits.
            If ds.Tables(0).Rows(0).ItemArray(2).ToString = "" Then
                fdat = ""
            Else
                fdat = Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
            End If

            f2.WriteLine(" <tr> ")
            f2.WriteLine(" <td class =""lblHead"" align=""left"" style=""height: 4px; width: 435px;"">GRN No : " + ds.Tables(0).Rows(0).ItemArray(1).ToString + "</td> ")
            f2.WriteLine(" <td class =""lblHead"" align=""center""  style=""height: 4px; width: 200px;"">GRN Date : " + fdat + "</td> ")
            totalrecord = totalrecord + 1
            Pline = Pline + 1
            f2.WriteLine(" </tr>")

            If ds.Tables(0).Rows(0).ItemArray(4).ToString = "" Then
                tdat = ""
            Else
                tdat = Format(ds.Tables(0).Rows(0).ItemArray(4), "dd/MM/yyyy")
            End If

            ' The bill row is skipped only when both the bill date and the bill number are empty.
            ' If one is present, the other prints blank.
            If tdat = "" And ds.Tables(0).Rows(0).ItemArray(3).ToString = "" Then
            Else
                f2.WriteLine(" <tr>")
                f2.WriteLine(" <td class =""lblHead"" align=""left"" style=""width: 435px"">")
                f2.WriteLine(" Bill No : " + ds.Tables(0).Rows(0).ItemArray(3).ToString + " </td>")
                f2.WriteLine(" <td class =""lblHead"" align=""center"" style=""width: 200px"">Bill Date : " + tdat + "</td>")
                f2.WriteLine(" </tr>")
                totalrecord = totalrecord + 1
                Pline = Pline + 1
            End If

            ' The party row prints only when the party name is not empty, and only then counts
            ' toward Pline.
            If ds.Tables(0).Rows(0).ItemArray(5) = "" Then
            Else
                f2.WriteLine(" <tr>")
                f2.WriteLine(" <td class =""lblHead"" align=""left"" style=""width: 635px"" colspan =""2"">")
                f2.WriteLine(" Party Name : " + ds.Tables(0).Rows(0).ItemArray(5).ToString + "")
                f2.WriteLine(" </td>")
                f2.WriteLine(" </tr>")
                totalrecord = totalrecord + 1
                Pline = Pline + 1
            End If
            f2.WriteLine(" </table>")

            f2.WriteLine(" </td>")
            f2.WriteLine(" </tr>")
            f2.WriteLine(" <tr>")

            f2.WriteLine(" <td style=""width: 635px"">")


            f2.WriteLine(" <table style=""width: 635px""  cellpadding=""0"" cellspacing=""0"">")
            totalrecord = totalrecord + 1
            Pline = Pline + 1
            f2.WriteLine(" <tr>")
            f2.WriteLine(" <td   style=""height: 13px; width: 15px; border-top: black thin solid; border-bottom: black thin solid; ""><h3>#</h3></td>")


            f2.WriteLine(" <td   style=""width: 50px; height: 13px; border-top: black thin solid; border-bottom: black thin solid;""><h3>ItemNo</h3></td>")

            f2.WriteLine(" <td   style=""height: 13px; width: 300px; border-top: black thin solid; border-bottom: black thin solid;""><h3>&nbsp; ItemName</h3></td>")


            f2.WriteLine(" <td   align=""Left"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 20px; ""><h3>Unit</h3></td>")


            f2.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px; ""><h3>Chal.Qty</h3></td>")

            f2.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>Recd.Qty</h3></td>")


            f2.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>AppQty</h3></td>")


            f2.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>Rate</h3></td>")

            f2.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 80px;""><h3>Amount</h3></td>")

            f2.WriteLine(" </tr>")

            ' Both this increment and the next are made for the single column-heading row, so the
            ' heading counts as two lines.
            totalrecord = totalrecord + 1
            Pline = Pline + 1

            totalrecord = totalrecord + 1
            Pline = Pline + 1

            a = 0


            ' Each item is written as one row. Only the last row can trigger the page break, so a
            ' GRN gets at most one break, always just before its final item.
            For i = 0 To dset.Tables(0).Rows.Count - 1

                ' Break test on the last row only. Entering the loop at 12 lines, row i finds
                ' Pline at 12 + i. With 40 items the last row sees 51, so it breaks. With 33 items
                ' it sees 44 and stays on the page.
                If NewMaxBody = i + 1 And Pline >= 45 Then

                    f2.WriteLine("</table>")
                    f2.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                    f2.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")

                    ' Prints NewPage, still 1 here, followed by "Contd..." at the foot of the
                    ' first page.
                    f2.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;" + Str(NewPage) + " Contd...")

                    f2.WriteLine("</td> ")
                    f2.WriteLine("</tr> ")

                    f2.WriteLine("</table>")
                    ' The CSS page-break-after on this empty paragraph makes the printed output
                    ' start a new page after it.
                    f2.WriteLine("<p style = page-break-after:always> </p>")
                    totalrecord = totalrecord + 1

                    Pline = Pline + 1
                    NewPage = NewPage + 1


                    totalrecord = totalrecord + 1
                    ' Restarts the line count for the new page. The increments that follow bring
                    ' it to 15 once the last row is written, when both the bill and party rows
                    ' print.
                    Pline = 7

                    f2.WriteLine(" <table border=""0"" cellpadding=""0"" cellspacing=""0"" style=""width: 635px""> ")
                    totalrecord = totalrecord + 1
                    Pline = Pline + 1


                    ' The new page repeats the GRN details and column headings but not the company
                    ' heading lines.
                    If ds.Tables(0).Rows(0).ItemArray(2).ToString = "" Then
                        fdat = ""
                    Else
                        fdat = Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
                    End If

                    f2.WriteLine(" <tr> ")
                    f2.WriteLine(" <td class =""lblHead"" align=""left"" style=""height: 4px; width: 435px;"">GRN No : " + ds.Tables(0).Rows(0).ItemArray(1).ToString + "</td> ")
                    f2.WriteLine(" <td class =""lblHead"" align=""center""  style=""height: 4px; width: 200px;"">GRN Date : " + fdat + "</td> ")
                    totalrecord = totalrecord + 1
                    Pline = Pline + 1
                    f2.WriteLine(" </tr>")

                    If ds.Tables(0).Rows(0).ItemArray(4).ToString = "" Then
                        tdat = ""
                    Else
                        tdat = Format(ds.Tables(0).Rows(0).ItemArray(4), "dd/MM/yyyy")
                    End If

                    If tdat = "" And ds.Tables(0).Rows(0).ItemArray(3).ToString = "" Then
                    Else
                        f2.WriteLine(" <tr>")
                        f2.WriteLine(" <td  class =""lblHead"" align=""left"" style=""width: 435px"">")
                        f2.WriteLine(" Bill No : " + ds.Tables(0).Rows(0).ItemArray(3).ToString + " </td>")
                        f2.WriteLine(" <td class =""lblHead"" align=""center"" style=""width: 200px"">Date : " + tdat + "</td>")
                        f2.WriteLine(" </tr>")
                        totalrecord = totalrecord + 1
                        Pline = Pline + 1
                    End If

                    If ds.Tables(0).Rows(0).ItemArray(5) = "" Then
                    Else
                        f2.WriteLine(" <tr>")
                        f2.WriteLine(" <td class =""lblHead"" align=""left"" style=""width: 635px"" colspan =""2"">")
                        f2.WriteLine(" Party Name : " + ds.Tables(0).Rows(0).ItemArray(5).ToString + "")
                        f2.WriteLine(" </td>")
                        f2.WriteLine(" </tr>")
                        totalrecord = totalrecord + 1
                        Pline = Pline + 1
                    End If
                    f2.WriteLine(" </table>")

                    f2.WriteLine(" </td>")
                    f2.WriteLine(" </tr>")
                    f2.WriteLine(" <tr>")

                    f2.WriteLine(" <td style=""width: 635px"">")


                    f2.WriteLine(" <table style=""width: 635px""  cellpadding=""0"" cellspacing=""0"">")
                    totalrecord = totalrecord + 1
                    Pline = Pline + 1
                    f2.WriteLine(" <tr>")
                    f2.WriteLine(" <td   style=""height: 13px; width: 15px; border-top: black thin solid; border-bottom: black thin solid; ""><h3>#</h3></td>")


                    f2.WriteLine(" <td   style=""width: 50px; height: 13px; border-top: black thin solid; border-bottom: black thin solid;""><h3>ItemNo</h3></td>")

                    f2.WriteLine(" <td   style=""height: 13px; width: 300px; border-top: black thin solid; border-bottom: black thin solid;""><h3>&nbsp; ItemName</h3></td>")


                    f2.WriteLine(" <td   align=""Left"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 20px; ""><h3>Unit</h3></td>")


                    f2.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px; ""><h3>Chal.Qty</h3></td>")

                    f2.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>Recd.Qty</h3></td>")


                    f2.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>AppQty</h3></td>")


                    f2.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>Rate</h3></td>")

                    f2.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 80px;""><h3>Amount</h3></td>")

                    f2.WriteLine(" </tr>")

                    totalrecord = totalrecord + 1
                    Pline = Pline + 1

                    totalrecord = totalrecord + 1
                    Pline = Pline + 1

                    f2.WriteLine(" <tr>")
                    ' The serial is i + 1, so numbering continues unbroken across the page break.
                    f2.WriteLine(" <td style=""height: 15px; width: 15px;""><p>" & i + 1 & "</p></td>")
                    f2.WriteLine(" <td style=""width: 50px; height: 15px""><p>" + dset.Tables(0).Rows(i).ItemArray(2) + "</p></td>")
                    f2.WriteLine(" <td style=""height: 15px; width: 300px;""><p> &nbsp;&nbsp;" + dset.Tables(0).Rows(i).ItemArray(3) + "</p></td>")


                    f2.WriteLine(" <td align=""right"" style=""width: 20px; height: 15px;"" ><p>" + dset.Tables(0).Rows(i).ItemArray(18).ToString + "</p></td>")

                    ' Quantities, rate and amount go through VB6 Format with "0.00", so a value of
                    ' 12.5 prints as 12.50.
                    f2.WriteLine(" <td align=""right"" style=""width: 60px; height: 15px;"" ><p>" + Microsoft.VisualBasic.Compatibility.VB6.Format(dset.Tables(0).Rows(i).ItemArray(4).ToString, "0.00") + "</p></td>")


                    f2.WriteLine(" <td align=""right"" style=""height: 15px; width: 60px;""><p>" + Microsoft.VisualBasic.Compatibility.VB6.Format(dset.Tables(0).Rows(i).ItemArray(5).ToString, "0.00") + "</p></td>")


                    f2.WriteLine(" <td align=""right"" style=""width: 60px; height: 15px;""><p>" + Microsoft.VisualBasic.Compatibility.VB6.Format(dset.Tables(0).Rows(i).ItemArray(6).ToString, "0.00") + "</p></td>")


                    f2.WriteLine(" <td align=""right"" style=""height: 15px; width: 60px;""><p>" + Microsoft.VisualBasic.Compatibility.VB6.Format(dset.Tables(0).Rows(i).ItemArray(7).ToString, "0.00") + "</p></td>")

                    f2.WriteLine(" <td align=""right"" style=""height: 15px; width: 80px;""><p>" + Microsoft.VisualBasic.Compatibility.VB6.Format(dset.Tables(0).Rows(i).ItemArray(14).ToString, "0.00") + "</p></td>")
                    f2.WriteLine(" </tr>")
                    totalrecord = totalrecord + 1

                    Pline = Pline + 1
                Else

                    ' Ordinary row: same cells and formatting as the row written after the break.
                    f2.WriteLine(" <tr>")

                    f2.WriteLine(" <td style=""height: 15px; width: 15px;""><p>" & i + 1 & "</p></td>")
                    f2.WriteLine(" <td style=""width: 50px; height: 15px""><p>" + dset.Tables(0).Rows(i).ItemArray(2) + "</p></td>")
                    f2.WriteLine(" <td style=""height: 15px; width: 300px;""><p> &nbsp;&nbsp;" + dset.Tables(0).Rows(i).ItemArray(3) + "</p></td>")


                    f2.WriteLine(" <td align=""right"" style=""width: 20px; height: 15px;"" ><p>" + dset.Tables(0).Rows(i).ItemArray(18).ToString + "</p></td>")

                    f2.WriteLine(" <td align=""right"" style=""width: 60px; height: 15px;"" ><p>" + Microsoft.VisualBasic.Compatibility.VB6.Format(dset.Tables(0).Rows(i).ItemArray(4).ToString, "0.00") + "</p></td>")


                    f2.WriteLine(" <td align=""right"" style=""height: 15px; width: 60px;""><p>" + Microsoft.VisualBasic.Compatibility.VB6.Format(dset.Tables(0).Rows(i).ItemArray(5).ToString, "0.00") + "</p></td>")


                    f2.WriteLine(" <td align=""right"" style=""width: 60px; height: 15px;""><p>" + Microsoft.VisualBasic.Compatibility.VB6.Format(dset.Tables(0).Rows(i).ItemArray(6).ToString, "0.00") + "</p></td>")


                    f2.WriteLine(" <td align=""right"" style=""height: 15px; width: 60px;""><p>" + Microsoft.VisualBasic.Compatibility.VB6.Format(dset.Tables(0).Rows(i).ItemArray(7).ToString, "0.00") + "</p></td>")

                    f2.WriteLine(" <td align=""right"" style=""height: 15px; width: 80px;""><p>" + Microsoft.VisualBasic.Compatibility.VB6.Format(dset.Tables(0).Rows(i).ItemArray(14).ToString, "0.00") + "</p></td>")
                    f2.WriteLine(" </tr>")
                    totalrecord = totalrecord + 1

                    Pline = Pline + 1
                End If

                ' Sums column 14, the same value shown in the Amount cell. Amounts of 120.50 and
                ' 79.50 give a = 200, printed as 200.00. A null amount makes CDbl throw into the
                ' Catch.
                a = a + CDbl(dset.Tables(0).Rows(i).ItemArray(14))

            Next

            ' Pads the item table with blank rows so the totals land lower on the page. The For
            ' bounds are fixed when the loop starts, so raising Pline inside does not shorten it.
            ' With Pline 20 and MaxLine 40, rows for 20 through 40 add 21 blank lines.
            If Pline < MaxLine Then

                For iii = Pline To MaxLine
                    f2.WriteLine("<tr><td class =""lblHead"">&nbsp</td></tr>")
                    totalrecord = totalrecord + 1
                    Pline = Pline + 1
                Next

            End If

            totalrecord = totalrecord + 1


            Pline = Pline + 1


            ' Closes the item table and opens a five-column table that holds the totals and tax
            ' rows.
            f2.WriteLine(" </table>")
            f2.WriteLine(" </td>")
            f2.WriteLine(" </tr>")
            f2.WriteLine(" <tr>")
            f2.WriteLine(" <td style=""width: 635px"">")
            f2.WriteLine(" <table cellpadding=""0"" cellspacing=""0"" style=""width: 635px"">")

            f2.WriteLine(" <tr>")
            ' This total is the item sum computed above, shown in words via ks002Lib.NumToText and in
            ' figures to two decimals.
            f2.WriteLine(" <td align=""left"" colspan=""4"" class =""lbl"" style=""width: 449px; height: 18px; border-top: black thin solid; border-bottom: black thin solid""><b>Total Amount : </b>" + ks002Lib.NumToText(a.ToString()) + "</td>")

            ' The same item sum in figures, to two decimals.
            f2.WriteLine(" <td class =""digit"" style=""width: 272px; height: 18px; border-top: black thin solid ; border-bottom: black thin solid"" align=""right""  >" + Microsoft.VisualBasic.Compatibility.VB6.Format(a.ToString(), "0.00") + "</td>")
            f2.WriteLine(" </tr>")

            totalrecord = totalrecord + 1

            Pline = Pline + 1


            ' VatArray holds the Tp/Ta pairs as text. Indexes 0 to 27 are filled, and an empty
            ' pair marks a tax where both percent and amount were zero.
            Dim VatArray(28) As String
            Dim cntt, tvar As Integer

            tvar = 0
            ' Fourteen passes, one per pair; tvar steps 0, 2, ..., 26. If Tp2 is 5 and Ta2 is
            ' 12.5, VatArray(2) is "5" and VatArray(3) is "12.5".
            For cntt = 0 To 13

                ' The pair is blanked only when both values equal zero. If only one is zero, both
                ' are kept as text and the tax line prints 0.00 for that one.
                If dsetVatDet.Tables(0).Rows(0).ItemArray(tvar) = 0 And dsetVatDet.Tables(0).Rows(0).ItemArray(tvar + 1) = 0 Then

                    VatArray(tvar) = ""
                    VatArray(tvar + 1) = ""

                Else
                    VatArray(tvar) = dsetVatDet.Tables(0).Rows(0).ItemArray(tvar).ToString
                    VatArray(tvar + 1) = dsetVatDet.Tables(0).Rows(0).ItemArray(tvar + 1).ToString

                End If
                tvar = tvar + 2
            Next

            ' kj and ki index the percent and amount of the pair being printed; every block sets
            ' them before writing its row.
            Dim ki, kj As Integer

            ki = 1
            kj = 0

            f2.WriteLine(" <tr>")
            ' Tax section heading: name, +/- sign, percent, amount, and an empty fifth column that
            ' lines up with the figures column of the totals.
            f2.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px; border-bottom: black thin solid""><h4>Tax Name</h4></td>")
            f2.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px; border-bottom: black thin solid""><h4> +/- </h4></td>")
            f2.WriteLine(" <td style=""width: 59px; height: 18px; border-bottom: black thin solid"" align=""right""><h4> % </h4></td>")
            f2.WriteLine(" <td style=""width: 89px; height: 18px; border-bottom: black thin solid"" align=""right""><h4>Amount</h4></td>")
            f2.WriteLine(" <td style=""width: 272px; height: 18px; border-bottom: black thin solid"" align=""Right""><h4>&nbsp;</h4></td>")

            f2.WriteLine(" </tr>")
            totalrecord = totalrecord + 1

            Pline = Pline + 1


            Dim m As Integer

            ' Walks the commodity's tax fields in DOrder and compares column 6 with each slot
            ' value from 1 to 14. A field whose slot is outside that range prints nothing, and two
            ' fields with the same slot each print the same pair.
            For m = 0 To dsetV.Tables(0).Rows.Count - 1

                ' The slot is compared as text, so only the exact string "1" selects pair Tp1/Ta1.
                If dsetV.Tables(0).Rows(m).ItemArray(6).ToString = "1" Then

                    ' A pair blanked above, meaning Tp1 and Ta1 were both zero, prints no line for
                    ' this field.
                    If VatArray(0) = "" And VatArray(1) = "" Then
                    Else

                        kj = 0
                        ki = 1

                        f2.WriteLine(" <tr>")
                        f2.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(2).ToString + "</p></td>")
                        f2.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(3).ToString + "</p></td>")
                        ' Val reads the leading number from the stored text and Format shows it to
                        ' two decimals, e.g. "5" becomes 5.00.
                        f2.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(VatArray(kj)), "0.00") + "</p> </td>")
                        f2.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(VatArray(ki)), "0.00") + "</p></td>")
                        f2.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                        f2.WriteLine(" </tr>")
                        totalrecord = totalrecord + 1

                        Pline = Pline + 1

                    End If

                End If


                ' Same pattern for each remaining slot: slot n uses VatArray(2n-2) for the percent
                ' and VatArray(2n-1) for the amount, so slot 2 reads indexes 2 and 3.
                If dsetV.Tables(0).Rows(m).ItemArray(6).ToString = "2" Then
                    If VatArray(2) = "" And VatArray(3) = "" Then

                    Else


                        kj = 2
                        ki = 3


                        f2.WriteLine(" <tr>")
                        f2.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(2).ToString + "</p></td>")
                        f2.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(3).ToString + "</p></td>")
                        f2.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(VatArray(kj)), "0.00") + "</p> </td>")
                        f2.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(VatArray(ki)), "0.00") + "</p></td>")
                        f2.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                        f2.WriteLine(" </tr>")
                        totalrecord = totalrecord + 1

                        Pline = Pline + 1
                    End If
                End If

                If dsetV.Tables(0).Rows(m).ItemArray(6).ToString = "3" Then
                    If VatArray(4) = "" And VatArray(5) = "" Then
                    Else

                        kj = 4
                        ki = 5


                        f2.WriteLine(" <tr>")
                        f2.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(2).ToString + "</p></td>")
                        f2.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(3).ToString + "</p></td>")
                        f2.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(VatArray(kj)), "0.00") + "</p> </td>")
                        f2.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(VatArray(ki)), "0.00") + "</p></td>")
                        f2.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                        f2.WriteLine(" </tr>")
                        totalrecord = totalrecord + 1

                        Pline = Pline + 1

                    End If

                End If


                If dsetV.Tables(0).Rows(m).ItemArray(6).ToString = "4" Then
                    If VatArray(6) = "" And VatArray(7) = "" Then
                    Else

                        kj = 6
                        ki = 7

                        f2.WriteLine(" <tr>")
                        f2.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(2).ToString + "</p></td>")
                        f2.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(3).ToString + "</p></td>")
                        f2.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(VatArray(kj)), "0.00") + "</p> </td>")
                        f2.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(VatArray(ki)), "0.00") + "</p></td>")
                        f2.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                        f2.WriteLine(" </tr>")
                        totalrecord = totalrecord + 1

                        Pline = Pline + 1

                    End If
                End If


                If dsetV.Tables(0).Rows(m).ItemArray(6).ToString = "5" Then
                    If VatArray(8) = "" And VatArray(9) = "" Then
                    Else

                        kj = 8
                        ki = 9

                        f2.WriteLine(" <tr>")
                        f2.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(2).ToString + "</p></td>")
                        f2.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(3).ToString + "</p></td>")
                        f2.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(VatArray(kj)), "0.00") + "</p> </td>")
                        f2.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(VatArray(ki)), "0.00") + "</p></td>")
                        f2.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                        f2.WriteLine(" </tr>")
                        totalrecord = totalrecord + 1

                        Pline = Pline + 1
                    End If
                End If


                If dsetV.Tables(0).Rows(m).ItemArray(6).ToString = "6" Then
                    If VatArray(10) = "" And VatArray(11) = "" Then
                    Else

                        kj = 10
                        ki = 11

                        f2.WriteLine(" <tr>")
                        f2.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(2).ToString + "</p></td>")
                        f2.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(3).ToString + "</p></td>")
                        f2.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(VatArray(kj)), "0.00") + "</p> </td>")
                        f2.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(VatArray(ki)), "0.00") + "</p></td>")
                        f2.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                        f2.WriteLine(" </tr>")
                        totalrecord = totalrecord + 1

                        Pline = Pline + 1
                    End If
                End If


                If dsetV.Tables(0).Rows(m).ItemArray(6).ToString = "7" Then
                    If VatArray(12) = "" And VatArray(13) = "" Then
                    Else

                        kj = 12
                        ki = 13

                        f2.WriteLine(" <tr>")
                        f2.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(2).ToString + "</p></td>")
                        f2.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(3).ToString + "</p></td>")
                        f2.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(VatArray(kj)), "0.00") + "</p> </td>")
                        f2.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(VatArray(ki)), "0.00") + "</p></td>")
                        f2.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                        f2.WriteLine(" </tr>")
                        totalrecord = totalrecord + 1

                        Pline = Pline + 1
                    End If
                End If


                If dsetV.Tables(0).Rows(m).ItemArray(6).ToString = "8" Then
                    If VatArray(14) = "" And VatArray(15) = "" Then
                    Else

                        kj = 14
                        ki = 15

                        f2.WriteLine(" <tr>")
                        f2.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(2).ToString + "</p></td>")
                        f2.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(3).ToString + "</p></td>")
                        f2.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(VatArray(kj)), "0.00") + "</p> </td>")
                        f2.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(VatArray(ki)), "0.00") + "</p></td>")
                        f2.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                        f2.WriteLine(" </tr>")
                        totalrecord = totalrecord + 1

                        Pline = Pline + 1
                    End If
                End If


                If dsetV.Tables(0).Rows(m).ItemArray(6).ToString = "9" Then
                    If VatArray(16) = "" And VatArray(17) = "" Then
                    Else

                        kj = 16
                        ki = 17


                        f2.WriteLine(" <tr>")
                        f2.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(2).ToString + "</p></td>")
                        f2.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(3).ToString + "</p></td>")
                        f2.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(VatArray(kj)), "0.00") + "</p> </td>")
                        f2.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(VatArray(ki)), "0.00") + "</p></td>")
                        f2.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                        f2.WriteLine(" </tr>")
                        totalrecord = totalrecord + 1

                        Pline = Pline + 1
                    End If
                End If


                If dsetV.Tables(0).Rows(m).ItemArray(6).ToString = "10" Then
                    If VatArray(18) = "" And VatArray(19) = "" Then
                    Else

                        kj = 18
                        ki = 19

                        f2.WriteLine(" <tr>")
                        f2.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(2).ToString + "</p></td>")
                        f2.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(3).ToString + "</p></td>")
                        f2.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(VatArray(kj)), "0.00") + "</p> </td>")
                        f2.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(VatArray(ki)), "0.00") + "</p></td>")
                        f2.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                        f2.WriteLine(" </tr>")
                        totalrecord = totalrecord + 1

                        Pline = Pline + 1
                    End If
                End If


                If dsetV.Tables(0).Rows(m).ItemArray(6).ToString = "11" Then
                    If VatArray(20) = "" And VatArray(21) = "" Then
                    Else

                        kj = 20
                        ki = 21

                        f2.WriteLine(" <tr>")
                        f2.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(2).ToString + "</p></td>")
                        f2.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(3).ToString + "</p></td>")
                        f2.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(VatArray(kj)), "0.00") + "</p> </td>")
                        f2.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(VatArray(ki)), "0.00") + "</p></td>")
                        f2.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                        f2.WriteLine(" </tr>")
                        totalrecord = totalrecord + 1

                        Pline = Pline + 1
                    End If
                End If


                If dsetV.Tables(0).Rows(m).ItemArray(6).ToString = "12" Then
                    If VatArray(22) = "" And VatArray(23) = "" Then
                    Else

                        kj = 22
                        ki = 23

                        f2.WriteLine(" <tr>")
                        f2.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(2).ToString + "</p></td>")
                        f2.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(3).ToString + "</p></td>")
                        f2.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(VatArray(kj)), "0.00") + "</p> </td>")
                        f2.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(VatArray(ki)), "0.00") + "</p></td>")
                        f2.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                        f2.WriteLine(" </tr>")
                        totalrecord = totalrecord + 1

                        Pline = Pline + 1
                    End If
                End If


                If dsetV.Tables(0).Rows(m).ItemArray(6).ToString = "13" Then
                    If VatArray(24) = "" And VatArray(25) = "" Then
                    Else

                        kj = 24
                        ki = 25

                        f2.WriteLine(" <tr>")
                        f2.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(2).ToString + "</p></td>")
                        f2.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(3).ToString + "</p></td>")
                        f2.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(VatArray(kj)), "0.00") + "</p> </td>")
                        f2.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(VatArray(ki)), "0.00") + "</p></td>")
                        f2.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                        f2.WriteLine(" </tr>")
                        totalrecord = totalrecord + 1

                        Pline = Pline + 1
                    End If
                End If


                ' Slot 14 reads the last pair, indexes 26 and 27.
                If dsetV.Tables(0).Rows(m).ItemArray(6).ToString = "14" Then
                    If VatArray(26) = "" And VatArray(27) = "" Then
                    Else

                        kj = 26
                        ki = 27

                        f2.WriteLine(" <tr>")
                        f2.WriteLine(" <td align=""left"" style=""width: 134px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(2).ToString + "</p></td>")
                        f2.WriteLine(" <td align=""Center"" style=""width: 52px; height: 18px""><p>" + dsetV.Tables(0).Rows(m).ItemArray(3).ToString + "</p></td>")
                        f2.WriteLine(" <td style=""width: 59px; height: 18px"" align=""right""><p> " + Format(Val(VatArray(kj)), "0.00") + "</p> </td>")
                        f2.WriteLine(" <td style=""width: 89px; height: 18px"" align=""right""><p>" + Format(Val(VatArray(ki)), "0.00") + "</p></td>")
                        f2.WriteLine(" <td style=""width: 272px; height: 18px"" align=""Right""><p>&nbsp;</p></td>")
                        f2.WriteLine(" </tr>")
                        totalrecord = totalrecord + 1

                        Pline = Pline + 1
                    End If
                End If


            Next


            f2.WriteLine(" <tr> ")
            ' This Total Amount is TotAmt stored on the GRN (ds column 6), not the item sum a
            ' printed earlier, so the two rows can show different figures.
            f2.WriteLine(" <td align=""left"" colspan=""4"" class =""lbl"" style=""width: 449px; height: 18px; border-bottom: black thin solid;border-Top: black thin solid""><b>Total Amount : </b>" + ks002Lib.NumToText(ds.Tables(0).Rows(0).ItemArray(6)) + "</td>")
            f2.WriteLine(" <td class =""digit"" style=""width: 272px; height: 18px;border-bottom: black thin solid;border-Top: black thin solid;border-Top: black thin solid"" align=""right""  >" + Microsoft.VisualBasic.Compatibility.VB6.Format(ds.Tables(0).Rows(0).ItemArray(6).ToString, "0.00") + "</td>")
            f2.WriteLine(" </tr>")
            totalrecord = totalrecord + 1

            Pline = Pline + 1

            f2.WriteLine(" <tr> ")


            ' Passing amount comes from ds column 7, printed in words and to two decimals like the
            ' stored total.
            f2.WriteLine(" <td align=""left"" colspan=""4"" class =""lbl"" style=""width: 449px; height: 18px; border-bottom: black thin solid""><b>Passing Amount : </b>" + ks002Lib.NumToText(ds.Tables(0).Rows(0).ItemArray(7)) + "</td>")
            f2.WriteLine(" <td class =""digit"" style=""width: 272px; height: 18px;border-bottom: black thin solid"" align=""right""  >" + Microsoft.VisualBasic.Compatibility.VB6.Format(ds.Tables(0).Rows(0).ItemArray(7).ToString, "0.00") + "</td>")
            f2.WriteLine(" </tr>")
            totalrecord = totalrecord + 1

            Pline = Pline + 1
            f2.WriteLine(" </table>")
            f2.WriteLine(" </td>")

            f2.WriteLine(" </tr>")
            f2.WriteLine(" <tr>")
            ' This and the next empty row add space above the signature captions, each adding one
            ' to Pline.
            f2.WriteLine(" <td class =""lblHead"" style=""width: 635px"">&nbsp</td>")
            f2.WriteLine(" </tr>")
            totalrecord = totalrecord + 1

            Pline = Pline + 1


            f2.WriteLine(" <tr>")
            f2.WriteLine(" <td class =""lblHead"" style=""width: 635px"">&nbsp</td>")
            f2.WriteLine(" </tr>")
            totalrecord = totalrecord + 1

            Pline = Pline + 1


            f2.WriteLine(" <tr>")
            ' Four signature captions on one bordered line, spaced with non-breaking spaces.
            f2.WriteLine(" <td class =""lblHead"" style=""height: 18px; border-bottom:black thin solid ; width: 635px;"" align=""left"" >&nbsp;&nbsp;(Received By)&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;(Checked By)&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;(Store In-Charge)&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;(Authorised Sign.)&nbsp;&nbsp;</td>")
            f2.WriteLine(" </tr>")


            ' Closes the outer table; f2 is left open for the caller to finish.
            f2.WriteLine("</table>")

            f2.WriteLine("</body>")
            f2.WriteLine("</html>")


        Catch ex As Exception
            ' Any exception is shown with its full text and not rethrown, so the caller sees a
            ' normal return; whatever HTML was already written stays in f2.
            MsgBox(ex.ToString)
        End Try


    End Sub

End Class
End Namespace
