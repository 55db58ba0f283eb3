' Builds a plain-text print image of a material inward note for the entry number in txtcode and
' hands it to an external print program. PrintPreview fills the form's shared datasets with the
' company header, the note header rows, the item lines, the commodity's tax fields and the stored
' tax columns, then writes the report line by line into ArrStr. Purchase order and indent numbers
' are looked up only when cmbtype is "Purchase Order"; other types print "Direct". i is the next
' array slot and Pline tracks the position on the current page. The array is written to
' C:\Temp1\Min Detail.txt, which is then passed to dpnt.exe.
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility


Namespace Inventory
Partial Public Class Frm_MIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the text boxes txtcode, cmbcomd and mtbmindate, the combo cmbtype and the field
    ''' branchno. MaxLine sets the initial array size, so it must be a positive line count. On
    ''' return, i and Pline are both back at 0.
    ''' </summary>
    Public Sub PrintPreview()
        Try
            Dim i As Integer = 0
            Pline = 0
            Dim cnt As Integer = 1
            ' MaxLn keeps the starting size, so later ReDim bounds can add the actual row counts
            ' to it.
            Dim MaxLn As Integer = MaxLine
            Dim ArrStr(MaxLn) As String
            sql = "update TrnMinl set Approvedqty='0' where Approvedqty is NULL"
            cmd1 = New SqlCommand(sql, cn)
            cn.Close()
            ' Company name and the two address lines come from columns 0, 1 and 2 of this row.
            ' Passing If(branchno, "") sends an empty string instead of Nothing, so the parameter
            ' always has a value.
            adp = New SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@BranchNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@BranchNo", If(branchno, ""))
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")
            ' Later code reads ds columns by position: 0 Series, 1 CdMINNo, 2 MINDt, 3 ChlnNo, 4
            ' ChlnDt, 5 to 7 PO series, number and date, 8 to 10 indent series, number and date,
            ' 11 and 12 bill, 13 and 14 gate entry, 15 transport name, 16 vehicle, 17 LR number.
            ' Both branches must keep this column order.
            If cmbtype.Text = "Purchase Order" Then
                ' The RIGHT OUTER JOIN keeps a note row even when its purchase order has no indent
                ' line. DISTINCT returns one row per distinct PO and indent pair, so a note
                ' covering several orders yields several rows.
                adp = New SqlDataAdapter("SELECT DISTINCT a.Series, a.CdMINNo, a.MINDt, a.ChlnNo, a.ChlnDt, c.Series AS PoSeries, c.CdPoNo, c.PODate, e.Series AS IndSeries, e.CdIndNo, e.IndDate, " _
                 & " a.BillNo, a.BillDt, a.GetEntNo, a.GetEntDt, a.TransNm, a.VehicleNo, a.LRNo, a.Amt FROM dbo.TrnIndent e INNER JOIN dbo.TrnPOL1 d ON e.EntNo = d.IndentEntno RIGHT OUTER JOIN dbo.TrnMIN a INNER JOIN dbo.TrnMINL b ON a.EntNo = b.EntNo INNER JOIN dbo.TrnPurchaseOrder c ON b.POEntNo = c.EntNo ON d.EntNo = c.EntNo WHERE (a.IsEditDel = 'C') AND (a.Branchno = @BranchNo) AND (a.EntNo = @EntNo) AND a.MINType <> 'D'", cn)
                adp.SelectCommand.Parameters.AddWithValue("@BranchNo", If(branchno, ""))
                adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcode.Text)

                cmd = New SqlCommand("SELECT DISTINCT a.Series, a.CdMINNo, a.MINDt, a.ChlnNo, a.ChlnDt, c.Series AS PoSeries, c.CdPoNo, c.PODate, e.Series AS IndSeries, e.CdIndNo, e.IndDate, " _
                 & " a.BillNo, a.BillDt, a.GetEntNo, a.GetEntDt, a.TransNm, a.VehicleNo, a.LRNo, a.Amt FROM dbo.TrnMIN a INNER JOIN dbo.TrnMINL b ON a.EntNo = b.EntNo INNER JOIN dbo.TrnPurchaseOrder c ON b.POEntNo = c.EntNo INNER JOIN dbo.TrnPOL1 d ON c.EntNo = d.EntNo INNER JOIN dbo.TrnIndent e ON d.IndentEntno = e.EntNo WHERE (a.IsEditDel = 'C') AND (a.Branchno = @BranchNo) AND (a.EntNo = @EntNo) AND a.MINType <> 'D'", cn)
                cmd.Parameters.AddWithValue("@BranchNo", If(branchno, ""))
                cmd.Parameters.AddWithValue("@EntNo", txtcode.Text)
                ds.Reset()
                adp.Fill(ds, "TrnMIN")
            Else
                ' The blank literal columns keep positions 5 to 10 in place. They later make the
                ' PO and indent numbers come out as "-", which is printed as "Direct".
                adp = New SqlDataAdapter("SELECT DISTINCT  a.Series, a.CdMINNo, a.MINDt, a.ChlnNo, a.ChlnDt, '' AS poseries, '' AS CdPoNo, '' AS PodATE, '' AS IndSeries, '' AS CdIndnO, '' AS iNDEDATE,a.BillNo, a.BillDt, a.GetEntNo, a.GetEntDt, a.TransNm, a.VehicleNo, a.LRNo, a.Amt FROM  dbo.TrnMIN a INNER JOIN dbo.TrnMINL b ON a.EntNo = b.EntNo WHERE (a.IsEditDel = 'C') AND (a.Branchno = @BranchNo) AND a.EntNo = @EntNo", cn)
                adp.SelectCommand.Parameters.AddWithValue("@BranchNo", If(branchno, ""))
                adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcode.Text)
                ds.Reset()
                adp.Fill(ds, "TrnMIN")
            End If

            ' Column positions used below: 0 item name, 1 purchase unit name, 2 challan qty, 3
            ' received qty, 4 approved qty, 6 rate, 7 amount, 8 item number, 9 unit qty, 10 item
            ' unit. Only lines with a received quantity above zero are listed, in Autono order.
            adp = New SqlDataAdapter("SELECT dbo.MstItm.ItemNmE, dbo.MstGen.Name AS Unit, dbo.TrnMINL.ChlnQty, dbo.TrnMINL.RecdQty, dbo.TrnMINL.Approvedqty, dbo.TrnMINL.RecdQty - dbo.TrnMINL.Approvedqty AS Rejct, dbo.TrnMINL.Rate, dbo.TrnMINL.Amount, dbo.MstItm.ItemNo, dbo.TrnMINL.UnitQty, dbo.MstItm.Unit AS Unit FROM dbo.TrnMIN INNER JOIN dbo.TrnMINL ON dbo.TrnMIN.EntNo = dbo.TrnMINL.EntNo INNER JOIN dbo.MstItm ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON dbo.TrnMINL.CdPurUnit = dbo.MstGen.MstID WHERE (dbo.TrnMIN.EntNo = @EntNo) AND (dbo.TrnMIN.Branchno = @BranchNo) AND  (dbo.TrnMIN.IsEditDel = 'C') and (dbo.TrnMINL.IsEditDel = 'C' OR dbo.TrnMINL.IsEditDel = 'A') and (dbo.MstGen.MstName = 'UNIT') AND TrnMINL.RecdQty > 0 order by dbo.TrnMINL.Autono", cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcode.Text)
            adp.SelectCommand.Parameters.AddWithValue("@BranchNo", If(branchno, ""))

            dset.Reset()
            adp.Fill(dset, "TrnMINL")

            'Tax Select Code
            cn.Close()
            cn.Open()
            ' Looks up the commodity id that selects the tax layout, using the commodity name
            ' shown in cmbcomd.
            cmd = New SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @Name Order by Mstid ", cn)
            cmd.Parameters.AddWithValue("@Name", cmbcomd.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            Dim comdid As Integer
            ' If no commodity matches, the method ends here without a message, and no file is
            ' written or printed.
            If dr.Read Then
                comdid = dr.GetInt32(0)
            Else
                Exit Sub
            End If
            cn.Close()


            Dim GT As String
            ' An empty masked date box shows only its separators, "/  /". In that case an empty
            ' effective date is sent to the tax query.
            If mtbmindate.Text.Trim() = "/  /" Then
                GT = ""
            Else
                GT = Convert.ToString(Format(Convert.ToDateTime(mtbmindate.Text), "dd/MMM/yyyy"))
            End If

            ' The inner SELECT picks the newest MstComTax entry for the commodity whose EffDt is
            ' on or before the note date. Its tax fields are then returned in DOrder sequence.
            Dim taxSql As String = " SELECT MstTaxFeild.*, MstTaxFeildM.TaxName1 AS tname,MstTaxFeildM.Taxper1 AS ReportString  FROM MstTaxFeild INNER JOIN MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno  WHERE MstTaxFeild.EntNo =  " _
                & " (SELECT TOP 1 Entno FROM MstComTax WHERE Mstid = @Mstid  AND Effdt <= @EffDt ORDER BY EffDt DESC )  ORDER BY MstTaxFeild.DOrder "

            adp = New SqlDataAdapter(taxSql, cn)
            adp.SelectCommand.Parameters.AddWithValue("@Mstid", Convert.ToString(comdid))
            adp.SelectCommand.Parameters.AddWithValue("@EffDt", GT)
            dsetV.Reset()
            adp.Fill(dsetV, "TrnV")

            ' Loads the fourteen stored tax percent and amount pairs for the note. Within this
            ' method, only the row count of this result is used, in sizing the array.
            adp = New SqlDataAdapter("SELECT Tp1, Ta1, Tp2, Ta2, Tp3, Ta3, Tp4, Ta4, Tp5, Ta5, Tp6, Ta6,Tp7, Ta7, Tp8, Ta8, Tp9, Ta9, Tp10, Ta10, Tp11, Ta11, Tp12, Ta12, Ta13, Tp13, Tp14, Ta14 FROM dbo.TrnMIN A WHERE (EntNo = @EntNo) AND (Branchno = @BranchNo) AND  (IsEditDel = 'C')", cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcode.Text)
            adp.SelectCommand.Parameters.AddWithValue("@BranchNo", If(branchno, ""))
            dsetVatDet.Reset()
            adp.Fill(dsetVatDet, "VatDet")

            ' Only the item lines are checked, because a note with no item rows has nothing to
            ' print.
            If dset.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data Found.")
                Exit Sub
            End If
            Dim lencount As Integer = dset.Tables(0).Rows.Count
            ' Rough page count used to size the array. Example: 70 item rows and 1 tax row give
            ' (70 + 1 + 60) / 60 = 2.18…
            Dim Linecount As String = (dset.Tables(0).Rows.Count + dsetVatDet.Tables(0).Rows.Count + MaxLn) / MaxLine
            ' The division result is held as text, so the comparison and the InStr below operate
            ' on its string form.
            If Linecount > 1 Then
                Dim LTrim As String = Linecount
                Dim facpoint As Integer = InStr(Linecount, ".")
                Dim code As String
                ' facpoint is the position of the point, so code is the whole pages before it, or
                ' all of Linecount when there is no point. In the example that is "2", giving
                ' 60 + 70 + (2 + 1) * 4 = 142 as the upper bound.
                code = If(facpoint > 0, Mid(LTrim, 1, facpoint - 1), LTrim)
                ' Adds four slots for each page beyond the count, for the continuation header
                ' lines.
                ReDim ArrStr(MaxLn + dset.Tables(0).Rows.Count + (CInt(code) + 1) * 4)
            Else
                ReDim ArrStr(MaxLn + dset.Tables(0).Rows.Count)
            End If

            ArrStr(i) = ""

            i += 1
            Pline += 1
            ' The width used for the company name depends on its length: up to 40 characters, up
            ' to 48 characters with the dchr.C96 and dchr.C80 codes around it, or a full 80
            ' columns.
            If dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 40 Then
                ArrStr(i) = dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 40), 40) & dchr.BBoff
            ElseIf dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 48 Then
                ArrStr(i) = dchr.C96 & dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 48), 48) & dchr.BBoff & dchr.C80
            Else
                ArrStr(i) = dchr.Bon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 80), 80) & dchr.Boff
            End If
            i += 1
            Pline += 1

            ' Pline is advanced twice for each address line, so it runs ahead of i. Pline is what
            ' the page-break and padding checks use.
            Pline += 1
            ArrStr(i) = ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(1), 80), 80)
            i += 1
            Pline += 1

            Pline += 1
            ArrStr(i) = ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(2), 80), 80)
            i += 1
            Pline += 1

            ' The heading text is wrapped in ESC-prefixed printer control sequences before it is
            ' centred in 80 columns.
            ArrStr(i) = ks002Lib.StrCenter(ks002Lib.TxtL(Chr(27) & "-1" & Chr(27) & "EMaterial Inward Note" & Chr(27) & "F" & Chr(27) & "-0", 80), 80)
            i += 1
            Pline += 1

            Dim chaldt As String
            If ds.Tables(0).Rows(0).ItemArray(2).ToString = "" Then
                chaldt = ""
            Else
                chaldt = Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
            End If
            ArrStr(i) = ks002Lib.TxtL("MIN     No : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString, 53) & "Date : " & chaldt
            i += 1
            Pline += 1

            Dim DT As String
            If ds.Tables(0).Rows(0).ItemArray(4).ToString = "" Then
                DT = ""
            Else
                DT = Format(ds.Tables(0).Rows(0).ItemArray(4), "dd/MM/yyyy")
            End If
            ' The challan line is left out when both the challan number and the challan date are
            ' empty.
            If DT = "" And ds.Tables(0).Rows(0).ItemArray(3) = "" Then
            Else
                ArrStr(i) = ks002Lib.TxtL("Challan No : " & ds.Tables(0).Rows(0).ItemArray(3).ToString, 53) & "Date : " & DT
                i += 1
                Pline += 1
            End If

            Dim Indentno As String = ""
            Dim Indentdt As String = ""
            Dim Pono As String = ""
            Dim lastPo As String = ""
            If ds.Tables(0).Rows.Count = 0 Then
            Else
                ' A new indent entry is appended only when it differs from the previous row's
                ' entry, which is held in Indentdt. Adjacent repeats therefore collapse, but a
                ' repeat separated by another indent is listed again.
                For J As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    If Indentdt = ds.Tables(0).Rows(J).ItemArray(8).ToString + "-" + ds.Tables(0).Rows(J).ItemArray(9).ToString + "," Then
                    Else
                        Indentno += ds.Tables(0).Rows(J).ItemArray(8).ToString + "-" + ds.Tables(0).Rows(J).ItemArray(9).ToString + ","
                    End If

                    ' Commas are placed around both sides of the check, so any earlier occurrence
                    ' of the same PO key is found. For example, keys P-1, P-2 and P-1 give
                    ' "P-1,P-2,".
                    If ("," + Pono).Contains("," + ds.Tables(0).Rows(J).ItemArray(5).ToString + "-" + ds.Tables(0).Rows(J).ItemArray(6).ToString + ",") Then
                    Else
                        Pono += ds.Tables(0).Rows(J).ItemArray(5).ToString + "-" + ds.Tables(0).Rows(J).ItemArray(6).ToString + ","
                    End If

                    Indentdt = ds.Tables(0).Rows(J).ItemArray(8).ToString + "-" + ds.Tables(0).Rows(J).ItemArray(9).ToString + ","
                    lastPo = ds.Tables(0).Rows(0).ItemArray(5).ToString + "-" + ds.Tables(0).Rows(0).ItemArray(6).ToString + ","
                Next J
                ' Mid removes the trailing comma left by the loop. For a note that is not a
                ' Purchase Order, the empty series and number give "-," here, which becomes "-".
                Indentno = (Mid(Indentno, 1, Indentno.Length - 1))
                Pono = (Mid(Pono, 1, Pono.Length - 1))
            End If

            Dim ind As String
            If ds.Tables(0).Rows(0).ItemArray(10).ToString = "" Then
                ind = "-"
            Else
                ind = Format(ds.Tables(0).Rows(0).ItemArray(10), "dd/MM/yyyy")
            End If

            ' A "-" number with no indent date means no indent was joined, so the note is labelled
            ' "Direct".
            If Indentno = "-" And ind = "-" Then
                Indentno = "Direct"
                ind = "-"
                ArrStr(i) = ks002Lib.TxtL("Indent  No : " & Indentno, 53) & "Date : " & ind
                i += 1
                Pline += 1
            Else

                ArrStr(i) = ks002Lib.TxtL("Indent  No : " & Indentno, 53) & "Date : " & ind
                i += 1
                Pline += 1
            End If

            Dim PDt As String
            If ds.Tables(0).Rows(0).ItemArray(7).ToString = "" Then
                PDt = ""
            Else
                PDt = Format(ds.Tables(0).Rows(0).ItemArray(7), "dd/MM/yyyy")
            End If

            If PDt = "" And Pono = "-" Then
                Pono = "Direct"
                PDt = "-"
                ' With more than one header row, the PO list can hold several numbers. The line is
                ' then widened to 70 characters and the single date is dropped.
                If ds.Tables(0).Rows.Count > 1 Then
                    ArrStr(i) = ks002Lib.TxtL("P.O.    No : " & Pono, 70)
                    i += 1
                    Pline += 1
                Else
                    ArrStr(i) = ks002Lib.TxtL("P.O.    No : " & Pono, 53) & "Date : " & PDt
                    i += 1
                    Pline += 1
                End If
            Else
                If ds.Tables(0).Rows.Count > 1 Then
                    ArrStr(i) = ks002Lib.TxtL("P.O.    No : " & Pono, 70)
                    i += 1
                    Pline += 1
                Else
                    ArrStr(i) = ks002Lib.TxtL("P.O.    No : " & Pono, 53) & "Date : " & PDt
                    i += 1
                    Pline += 1
                End If
            End If

            Dim billdate As String
            If ds.Tables(0).Rows(0).ItemArray(12).ToString = "" Then
                billdate = ""
            Else
                billdate = Format(ds.Tables(0).Rows(0).ItemArray(12), "dd/MM/yyyy")
            End If

            ' The bill, gate entry, transport and LR lines are each printed only when at least one
            ' of their fields is non-empty.
            If billdate = "" And ds.Tables(0).Rows(0).ItemArray(11) = "" Then
            Else
                ArrStr(i) = ks002Lib.TxtL("Bill    No : " & ds.Tables(0).Rows(0).ItemArray(11).ToString, 53) & "Date : " & billdate
                i += 1
                Pline += 1
            End If

            Dim Getentdt As String
            If ds.Tables(0).Rows(0).ItemArray(14).ToString = "" Then
                Getentdt = ""
            Else
                Getentdt = Format(ds.Tables(0).Rows(0).ItemArray(14), "dd/MM/yyyy")
            End If

            If Getentdt = "" And ds.Tables(0).Rows(0).ItemArray(13) = "" Then
            Else
                ArrStr(i) = ks002Lib.TxtL("GetEnt  No : " & ds.Tables(0).Rows(0).ItemArray(13).ToString, 53) & "Date : " & Getentdt
                i += 1
                Pline += 1
            End If
            If ds.Tables(0).Rows(0).ItemArray(15) = "" And ds.Tables(0).Rows(0).ItemArray(16) = "" Then
            Else
                ArrStr(i) = ks002Lib.TxtL("Trans. Name : " & ds.Tables(0).Rows(0).ItemArray(15).ToString, 53) & "Vehicle No : " & ds.Tables(0).Rows(0).ItemArray(16).ToString
                i += 1
                Pline += 1
            End If
            If ds.Tables(0).Rows(0).ItemArray(17) = "" Then
            Else
                ArrStr(i) = ks002Lib.TxtL("LR.     No : " & ds.Tables(0).Rows(0).ItemArray(17).ToString, 53)
                i += 1
                Pline += 1
            End If

            ' dchr.Con is emitted before the item table, and dchr.Coff closes it at each form
            ' feed. Between them, the table lines use the full 136-character width.
            ArrStr(i) = dchr.Con & "----------------------------------------------------------------------------------------------------------------------------------------"
            i += 1
            Pline += 1

            ArrStr(i) = "#   ItemNo.  ItemName                           Unit    UnitQty    Po.Unit     Chal.Qty      Recd.Qty     AppQty      Rate      Amount  "
            i += 1
            Pline += 1
            ArrStr(i) = "----------------------------------------------------------------------------------------------------------------------------------------"
            i += 1
            Pline += 1
            ' Stot collects the Amount column of every printed item for the total line.
            Dim Stot As Double = 0

            For count As Integer = 0 To dset.Tables(0).Rows.Count - 1
                ' A page break is only ever inserted before the last item, and only when Pline has
                ' reached 55. Earlier items keep running on the same page regardless of Pline.
                If lencount = count + 1 And Pline >= 55 Then
                    ArrStr(i) = "----------------------------------------------------------------------------------------------------------------------------------------" & Str(cnt) & " Contd..." & dchr.Coff & vbFormFeed
                    i += 1
                    Pline += 1
                    cnt += 1
                    ' i is advanced a second time after the form-feed line, so one array slot
                    ' between the pages is left unassigned.
                    i += 1
                    ' The new page starts counting at 7 and repeats only the MIN number, the date
                    ' and the column heading before the last item.
                    Pline = 7
                    ArrStr(i) = ks002Lib.TxtL("MIN No : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString, 50) & "Date : " & Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
                    i += 1
                    Pline += 1
                    ArrStr(i) = "----------------------------------------------------------------------------------------------------------------------------------------"
                    i += 1
                    Pline += 1
                    ArrStr(i) = "#   ItemNo.  ItemName                           Unit    UnitQty    Po.Unit     Chal.Qty      Recd.Qty     AppQty      Rate      Amount  "
                    i += 1
                    Pline += 1
                    ArrStr(i) = "----------------------------------------------------------------------------------------------------------------------------------------"
                    i += 1
                    Pline += 1
                    ArrStr(i) = ks002Lib.TxtL((count + 1), 3) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(count).ItemArray(8), 8) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(count).ItemArray(0), 30) & " " & _
                     ks002Lib.TxtR(dset.Tables(0).Rows(count).ItemArray(10), 7) & " " & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(count).ItemArray(9).ToString, "0.000"), 11) & " " & _
                     ks002Lib.TxtR(dset.Tables(0).Rows(count).ItemArray(1), 6) & " " & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(count).ItemArray(2).ToString, "0.000"), 16) & " " & _
                     ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(count).ItemArray(3).ToString, "0.000"), 13) & " " & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(count).ItemArray(4).ToString, "0.000"), 10) & " " & _
                     ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(count).ItemArray(6).ToString, "0.00"), 10) & "  " & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(count).ItemArray(7).ToString, "0.00"), 10)
                    i += 1
                    Pline += 1

                Else
                    ArrStr(i) = ks002Lib.TxtL(count + 1, 3) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(count).ItemArray(8), 8) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(count).ItemArray(0), 30) & " " & _
                      ks002Lib.TxtR(dset.Tables(0).Rows(count).ItemArray(10), 7) & " " & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(count).ItemArray(9).ToString, "0.000"), 11) & " " & _
                     ks002Lib.TxtR(dset.Tables(0).Rows(count).ItemArray(1), 6) & " " & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(count).ItemArray(2).ToString, "0.000"), 16) & " " & _
                     ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(count).ItemArray(3).ToString, "0.000"), 13) & " " & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(count).ItemArray(4).ToString, "0.000"), 10) & " " & _
                     ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(count).ItemArray(6).ToString, "0.00"), 10) & "  " & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(count).ItemArray(7).ToString, "0.00"), 10)
                    i += 1
                    Pline += 1
                End If
                Stot += CDbl(dset.Tables(0).Rows(count).ItemArray(7))
            Next

            ' The loop bounds are fixed when the loop starts, so it adds 28 - Pline blank lines.
            ' For example, Pline 20 gives 8 blanks and leaves Pline at 28, which keeps the total
            ' block low on a short page.
            If Pline < 27 Then
                For u As Integer = Pline To 27
                    ArrStr(i) = ""
                    i += 1
                    Pline += 1
                Next
            End If

            ArrStr(i) = "----------------------------------------------------------------------------------------------------------------------------------------"
            i += 1
            Pline += 1

            ' NumToText output is padded to 91 characters, and the numeric total is right-aligned
            ' in 20.
            ArrStr(i) = "Total Amount Rs.       " & ks002Lib.TxtL(ks002Lib.NumToText(Stot), 91) & " " & ks002Lib.TxtR(VB6.Format(Stot.ToString, "0.00"), 20)
            i += 1
            Pline += 1

            ArrStr(i) = "----------------------------------------------------------------------------------------------------------------------------------------"
            i += 1
            Pline += 1

            ArrStr(i) = ""
            i += 1
            Pline += 1
            ArrStr(i) = ""
            i += 1
            Pline += 1
            ArrStr(i) = "        (Prepaired By)                                                                            (Approved By) "
            i += 1
            Pline += 1
            ArrStr(i) = "----------------------------------------------------------------------------------------------------------------------------------------"
            i += 1
            Pline += 1
            ' The last line carries the server time and a form feed. It is stored at index i
            ' without advancing i, so the Preserve below keeps it as the final element.
            ArrStr(i) = "" & ks002Lib.TxtL(VB6.Format(ServerDateTime, " dd/mm/yy H:mm"), 17) & "" & dchr.Coff & vbFormFeed

            ' Preserve shrinks the array to the slots actually used, so the unfilled tail of the
            ' estimated size is not written.
            ReDim Preserve ArrStr(i)
            i = 0
            Pline = 0
            Dim filename As String = "C:\Temp1\Min Detail.txt"
            ' Either branch ends in WriteAllLines, so the file is replaced on every run. If the
            ' C:\Temp1 folder does not exist, the exception goes to the Catch below.
            If System.IO.File.Exists(filename) = True Then
                File.WriteAllLines(filename, ArrStr)
            Else
                Dim objWriter As New System.IO.StreamWriter(filename)
                objWriter.Close()
                File.WriteAllLines(filename, ArrStr)
            End If
            ' The external program receives the same path as the file written above, followed by
            ' ",,,0" in one argument string.
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\Min Detail.txt,,,0")
        Catch ex As Exception
            ' Every failure, including SQL and date-conversion errors, ends here with the full
            ' exception text. Nothing is printed in that case.
            MsgBox(ex.ToString)
        End Try
    End Sub



End Class
End Namespace
