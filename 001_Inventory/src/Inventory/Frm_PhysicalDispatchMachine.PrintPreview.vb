' Builds a two-copy text printout of one physical dispatch entry and passes it to an external
' program. PrintPreview reads the company heading for branchno, then the dispatch header and its
' item lines for the entry number typed in txtcodeno. Each printed line is written twice, into
' parallel arrays: Ps holds the copy titled PHYSICAL DISPATCH and Pb holds the GATE PASS copy. J
' is the next free array slot, and the shared field Pline counts lines on the current page to
' decide page breaks and padding. The two arrays are joined with Ps first, written to
' C:\Temp1\Dispatch Detail.txt, and dpnt.exe is started with that file.
Imports System.Data.SqlClient
Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_PhysicalDispatchMachine
    Inherits System.Windows.Forms.Form

#Region "   Print & PrintPreview "

    ''' <summary>
    ''' Reads the company, header and item data, lays out every line, writes the file and launches
    ''' dpnt.exe. Any exception in these steps ends the routine and is shown in a message box.
    ''' </summary>
    Private Sub PrintPreview()
        Try
            ' Ps and Pb receive the same text on every line except the title. So slot J means the
            ' same printed line in both arrays.
            Dim Pb(), Ps() As String
            Dim J, K, I As Integer
            J = 0
            Pline = 0
            K = 1
            I = MaxLine
            ReDim Ps(I)
            ReDim Pb(I)

            ' Loads the company row for the branch. Columns 0 to 2 (name and two address lines)
            ' are read later by position, so the column order in this SELECT matters.
            adp = New SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@BranchNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@BranchNo", branchno)
            ' Reset drops the tables from any earlier call, so Tables(0) is always the table this
            ' Fill creates.
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")
            ' Fills the header row. Later code reads it by position: 0 Series, 1 PhysicalDispNo, 2
            ' and 4 the dispatch date, 3 DispatchNo, 5 and 6 item number and name, 7 to 10
            ' transport and driver details, 11 to 14 party name, both address lines and city.
            adp = New SqlDataAdapter("SELECT TrnPhysicalDispatch.Series, TrnPhysicalDispatch.PhysicalDispNo, TrnPhysicalDispatch.physicalDispDt, TrnPhysicalDispatch.DispatchNo, TrnPhysicalDispatch.PhysicalDispDt, MstItm.ItemNo, MstItm.ItemNmE, TrnPhysicalDispatch.TranspoterNm, TrnPhysicalDispatch.TruckNo, TrnPhysicalDispatch.DriverName, TrnPhysicalDispatch.ContactNo, MstLedger.LedNmE, MstLedger.Address1, MstLedger.Address2,MstLedger.City " & _
            " FROM TrnPhysicalDispatch INNER JOIN MstItm ON TrnPhysicalDispatch.CdDispatch = MstItm.CdItem INNER JOIN MstLedger ON TrnPhysicalDispatch.CdParty = MstLedger.CdLed " & _
            " WHERE TrnPhysicalDispatch.EntNo = @EntNo AND TrnPhysicalDispatch.IsEditDel = 'C' AND TrnPhysicalDispatch.BranchNo = @BranchNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
            adp.SelectCommand.Parameters.AddWithValue("@BranchNo", branchno.ToString)
            ds.Reset()
            adp.Fill(ds, "TrnPhysicalDispatch")

            ' Loads only lines with Qty > 0. Weight is computed in SQL as ItWeight * Qty. By
            ' position, the columns used later are 1 name, 2 unit, 4 qty, 6 weight and 7 drawing
            ' number.
            adp = New SqlDataAdapter("SELECT MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, TrnPhysicalDispatchL.ReqQty, TrnPhysicalDispatchL.Qty, TrnPhysicalDispatchL.DispStatus, (MstItm.ItWeight * TrnPhysicalDispatchL.Qty) as Weight, MstItm.DrawingNo FROM " & _
            " TrnPhysicalDispatchL INNER JOIN MstItm ON TrnPhysicalDispatchL.CdItem = MstItm.CdItem INNER JOIN TrnPhysicalDispatch ON TrnPhysicalDispatchL.EntNo = TrnPhysicalDispatch.EntNo " & _
            " WHERE TrnPhysicalDispatchL.EntNo = @EntNo AND TrnPhysicalDispatchL.Qty > 0 AND TrnPhysicalDispatch.IsEditDel = 'C' AND TrnPhysicalDispatch.BranchNo = @BranchNo ", cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
            adp.SelectCommand.Parameters.AddWithValue("@BranchNo", branchno.ToString)
            dset.Reset()
            adp.Fill(dset, "TrnPhysicalDispatchL")

            ' Only the item query is checked for rows. If the header query returns nothing,
            ' ds.Tables(0).Rows(0) throws below, and the Catch shows the exception.
            If dset.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data Found.")
            Else

                Dim w As String
                Dim dt, D1 As String
                Dim rowcount As Integer = 0
                ' w is the item row count plus MaxLine, divided by MaxLine lines per page. For example,
                ' 30 rows with MaxLine 60 give 1.5.
                w = dset.Tables(0).Rows.Count + I : w = w / MaxLine
                ' w holds a number as a string, so this is a numeric comparison. The code takes
                ' the text before any "." as the whole part and adds 1 to get i3. For example, 130
                ' rows with MaxLine 60 give 3.1666…, so i3 is 4 and each array gets 60 + 130 + 240
                ' = 430 slots.
                If w > 1 Then
                    Dim r As String = w
                    Dim i3 As Integer
                    Dim A As Integer
                    A = InStr(r, ".")
                    Dim Ss = If(A > 0, Mid(r, 1, A - 1), r)
                    i3 = CInt(Ss) + 1
                    ' ReDim without Preserve clears Ps and Pb. That is harmless here because nothing has
                    ' been written yet. Page breaks and the padding of the last page take slots beyond
                    ' the item rows, so i3 * I more are kept.
                    ReDim Ps(I + dset.Tables(0).Rows.Count + (i3 * I))
                    ReDim Pb(I + dset.Tables(0).Rows.Count + (i3 * I))
                Else
                    ReDim Ps(I + dset.Tables(0).Rows.Count)
                    ReDim Pb(I + dset.Tables(0).Rows.Count)
                End If

                ' Slot 0 is a blank line at the top of both copies.
                Ps(J) = ""
                Pb(J) = ""
                J = J + 1
                Pline = Pline + 1

                ' The company name's length picks the layout. Up to 40 characters it is centred in
                ' 40 between dchr.BBon and BBoff. Up to 48 it is centred in 48, wrapped further in
                ' dchr.C96 and C80. Anything longer is centred in 80 between Bon and Boff.
                If dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 40 Then
                    Ps(J) = dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(CStr(dsCname.Tables(0).Rows(0).ItemArray(0)), 40), 40) & dchr.BBoff
                    Pb(J) = dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(CStr(dsCname.Tables(0).Rows(0).ItemArray(0)), 40), 40) & dchr.BBoff
                Else
                    If dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 48 Then
                        Ps(J) = dchr.C96 & dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(CStr(dsCname.Tables(0).Rows(0).ItemArray(0)), 48), 48) & dchr.BBoff & dchr.C80
                        Pb(J) = dchr.C96 & dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(CStr(dsCname.Tables(0).Rows(0).ItemArray(0)), 48), 48) & dchr.BBoff & dchr.C80
                    Else
                        Ps(J) = dchr.Bon & ks002Lib.StrCenter(ks002Lib.TxtL(CStr(dsCname.Tables(0).Rows(0).ItemArray(0)), 80), 80) & dchr.Boff
                        Pb(J) = dchr.Bon & ks002Lib.StrCenter(ks002Lib.TxtL(CStr(dsCname.Tables(0).Rows(0).ItemArray(0)), 80), 80) & dchr.Boff
                    End If
                End If

                ' Pline is advanced twice here and again after the next line, so on the first page
                ' it runs two ahead of J. Page breaks and padding test Pline, not J.
                J = J + 1
                Pline = Pline + 1
                Pline = Pline + 1
                Ps(J) = ks002Lib.StrCenter(ks002Lib.TxtL(CStr(dsCname.Tables(0).Rows(0).ItemArray(1)), 80), 80)
                Pb(J) = ks002Lib.StrCenter(ks002Lib.TxtL(CStr(dsCname.Tables(0).Rows(0).ItemArray(1)), 80), 80)
                J = J + 1
                Pline = Pline + 1
                Pline = Pline + 1
                Ps(J) = ks002Lib.StrCenter(ks002Lib.TxtL(CStr(dsCname.Tables(0).Rows(0).ItemArray(2)), 80), 80)
                Pb(J) = ks002Lib.StrCenter(ks002Lib.TxtL(CStr(dsCname.Tables(0).Rows(0).ItemArray(2)), 80), 80)
                J = J + 1
                Pline = Pline + 1
                Ps(J) = ("Print-Out Date Time : " + ks002Lib.TxtL(ServerDateTime, 25) + " ( " + UserNm.ToString + " )")
                Pb(J) = ("Print-Out Date Time : " + ks002Lib.TxtL(ServerDateTime, 25) + " ( " + UserNm.ToString + " )")
                J = J + 1
                Pline = Pline + 1
                ' This is the only line where Ps and Pb differ.
                Ps(J) = ks002Lib.StrCenter(ks002Lib.TxtL((dchr.Bon + "PHYSICAL DISPATCH" + dchr.Boff), 80), 80)
                Pb(J) = ks002Lib.StrCenter(ks002Lib.TxtL((dchr.Bon + "GATE PASS PHYSICAL DISPATCH" + dchr.Boff), 80), 80)
                J = J + 1
                Pline = Pline + 1
                Ps(J) = "" : Pb(J) = ""
                J = J + 1
                Pline = Pline + 1

                ' An empty date prints as blank. Otherwise it is formatted dd/MM/yyyy and reused
                ' on continuation pages.
                If (ds.Tables(0).Rows(0).ItemArray(2).ToString = "") Then
                    dt = ""
                Else
                    dt = (Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy"))
                End If
                Ps(J) = ks002Lib.TxtL("PhysicalDispatch No : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString, 53) + "Date : " + dt
                Pb(J) = ks002Lib.TxtL("PhysicalDispatch No : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString, 53) + "Date : " + dt
                J = J + 1
                Pline = Pline + 1

                If (ds.Tables(0).Rows(0).ItemArray(4).ToString = "") Then
                    D1 = ""
                Else
                    D1 = (Format(ds.Tables(0).Rows(0).ItemArray(4), "dd/MM/yyyy"))
                End If
                ' The Then branch is empty, so the line is written only when at least one of the
                ' two values is non-empty. The same pattern is used for the next three optional
                ' lines.
                If D1 = "" And ds.Tables(0).Rows(0).ItemArray(3) = "" Then
                Else
                    Ps(J) = ks002Lib.TxtL("Machine  No : " & ds.Tables(0).Rows(0).ItemArray(3).ToString, 53) + "Date : " + D1
                    Pb(J) = ks002Lib.TxtL("Machine  No : " & ds.Tables(0).Rows(0).ItemArray(3).ToString, 53) + "Date : " + D1
                    J = J + 1
                    Pline = Pline + 1
                End If

                ' The test checks both the item number and the item name, but only the name
                ' (column 6) is printed.
                If ds.Tables(0).Rows(0).ItemArray(5) = "" And ds.Tables(0).Rows(0).ItemArray(6) = "" Then
                Else
                    Ps(J) = ks002Lib.TxtL(("EQP Name   : " + ds.Tables(0).Rows(0).ItemArray(6).ToString), 53)
                    Pb(J) = ks002Lib.TxtL(("EQP Name   : " + ds.Tables(0).Rows(0).ItemArray(6).ToString), 53)
                    J = J + 1
                    Pline = Pline + 1
                End If

                If ds.Tables(0).Rows(0).ItemArray(7) = "" And ds.Tables(0).Rows(0).ItemArray(8) = "" Then
                Else
                    Ps(J) = ks002Lib.TxtL(("Trans. Name : " + ds.Tables(0).Rows(0).ItemArray(7).ToString), 53) + "Vehicle No : " + ds.Tables(0).Rows(0).ItemArray(8).ToString
                    Pb(J) = ks002Lib.TxtL(("Trans. Name : " + ds.Tables(0).Rows(0).ItemArray(7).ToString), 53) + "Vehicle No : " + ds.Tables(0).Rows(0).ItemArray(8).ToString
                    J = J + 1
                    Pline = Pline + 1
                End If

                If ds.Tables(0).Rows(0).ItemArray(9) = "" And ds.Tables(0).Rows(0).ItemArray(10) = "" Then
                Else
                    Ps(J) = ks002Lib.TxtL(("Driver Name : " + ds.Tables(0).Rows(0).ItemArray(9).ToString), 53) + "Contact No : " + ds.Tables(0).Rows(0).ItemArray(10).ToString
                    Pb(J) = ks002Lib.TxtL(("Driver Name : " + ds.Tables(0).Rows(0).ItemArray(9).ToString), 53) + "Contact No : " + ds.Tables(0).Rows(0).ItemArray(10).ToString
                    J = J + 1
                    Pline = Pline + 1
                End If

                Ps(J) = "" : Pb(J) = ""
                J = J + 1
                Pline = Pline + 1

                ' The label "Party Name : " takes its own line. The party name follows on the next
                ' line, indented 12 spaces, as do the address lines below it.
                If ds.Tables(0).Rows(0).ItemArray(11) = "" Then
                Else
                    Ps(J) = ks002Lib.TxtL("Party Name : ", 53)
                    Pb(J) = ks002Lib.TxtL("Party Name : ", 53)
                    J = J + 1
                    Pline = Pline + 1
                    Ps(J) = Space(12) & ks002Lib.TxtL(ds.Tables(0).Rows(0).ItemArray(11).ToString, 53)
                    Pb(J) = Space(12) & ks002Lib.TxtL(ds.Tables(0).Rows(0).ItemArray(11).ToString, 53)
                    J = J + 1
                    Pline = Pline + 1
                End If

                ' An empty first address line still takes a blank line. An empty second address
                ' line takes none. An empty city takes a blank line.
                If ds.Tables(0).Rows(0).ItemArray(12) = "" Then
                    Ps(J) = "" : Pb(J) = "" : J = J + 1 : Pline = Pline + 1
                Else
                    Ps(J) = Space(12) & ks002Lib.TxtL((ds.Tables(0).Rows(0).ItemArray(12).ToString) & ", ", 53)
                    Pb(J) = Space(12) & ks002Lib.TxtL((ds.Tables(0).Rows(0).ItemArray(12).ToString) & ", ", 53)
                    J = J + 1
                    Pline = Pline + 1
                End If

                If ds.Tables(0).Rows(0).ItemArray(13) <> "" Then
                    Ps(J) = Space(12) & ks002Lib.TxtL((ds.Tables(0).Rows(0).ItemArray(13).ToString) & ", ", 53)
                    Pb(J) = Space(12) & ks002Lib.TxtL((ds.Tables(0).Rows(0).ItemArray(13).ToString) & ", ", 53)
                    J = J + 1
                    Pline = Pline + 1
                End If
                If ds.Tables(0).Rows(0).ItemArray(14) <> "" Then
                    Ps(J) = Space(12) & ks002Lib.TxtL(ds.Tables(0).Rows(0).ItemArray(14).ToString, 53)
                    Pb(J) = Space(12) & ks002Lib.TxtL(ds.Tables(0).Rows(0).ItemArray(14).ToString, 53)
                    J = J + 1
                    Pline = Pline + 1
                Else
                    Ps(J) = "" : Pb(J) = "" : J = J + 1 : Pline = Pline + 1
                End If


                ' With every optional header line present, Pline reaches 23 after the three
                ' table-heading lines. The first page then holds 32 items, because Pline reaches
                ' 55 just before item 33.
                Ps(J) = dchr.Con & "-------------------------------------------------------------------------------------------------------------------------" : Pb(J) = dchr.Con & "-------------------------------------------------------------------------------------------------------------------------" : J = J + 1 : Pline = Pline + 1
                Ps(J) = "#   ItemName                                                     Drawing No.          Unit     Disp.Qty.           Weight" : Pb(J) = "#   ItemName                                                     Drawing No.          Unit     Disp.Qty.           Weight" : J = J + 1 : Pline = Pline + 1
                Ps(J) = "-------------------------------------------------------------------------------------------------------------------------" : Pb(J) = "-------------------------------------------------------------------------------------------------------------------------" : J = J + 1 : Pline = Pline + 1
                Dim T As Double = 0

                For rowcount = 0 To dset.Tables(0).Rows.Count - 1

                    ' A page break is tested before each item row. Once Pline reaches 55,
                    ' that row is moved to a new page after a "Contd..." line with page number K
                    ' and a form feed (Chr(12)).
                    If Pline >= 55 Then
                        ' The page-break line carries dchr.Coff, page number K and a form feed. J
                        ' is then advanced once more, leaving that slot unset.
                        Ps(J) = "-------------------------------------------------------------------------------------------------------------------------" + Str(K) + " Contd..." + dchr.Coff + Chr(12) : Pb(J) = "-------------------------------------------------------------------------------------------------------------------------" + Str(K) + " Contd..." + dchr.Coff + Chr(12) : J = J + 1 : Pline = Pline + 1
                        K = K + 1
                        ' Pline restarts at 7 on a new page. After the continuation header and its
                        ' first item it is 13, so each continuation page holds 43 items.
                        J = J + 1 : Pline = 7
                        ' The continuation heading pads the dispatch number to 50 instead of 53.
                        Ps(J) = ks002Lib.TxtL("PhysicalDispatch No : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString, 50) + "Date : " + dt
                        Pb(J) = ks002Lib.TxtL("PhysicalDispatch No : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString, 50) + "Date : " + dt
                        J = J + 1 : Pline = Pline + 1
                        ' This skips another slot without assigning it. File.WriteAllLines writes
                        ' an unset (Nothing) entry as an empty line.
                        J = J + 1 : Pline = Pline + 1
                        Ps(J) = "-------------------------------------------------------------------------------------------------------------------------" : Pb(J) = "-------------------------------------------------------------------------------------------------------------------------" : J = J + 1 : Pline = Pline + 1
                        Ps(J) = "#   ItemName                                                     Drawing No.          Unit     Disp.Qty.           Weight" : Pb(J) = "#   ItemName                                                     Drawing No.          Unit     Disp.Qty.           Weight" : J = J + 1 : Pline = Pline + 1
                        Ps(J) = "-------------------------------------------------------------------------------------------------------------------------" : Pb(J) = "-------------------------------------------------------------------------------------------------------------------------" : J = J + 1 : Pline = Pline + 1
                        ' Each item row is serial number (width 3), name (50), drawing number
                        ' (30), unit (7), then qty and weight right-aligned to widths 10 and 16 in
                        ' "0.00" form. The break path and the normal path build the same row.
                        Ps(J) = ks002Lib.TxtL(CStr(rowcount + 1), 3) + " " + ks002Lib.TxtL(CStr(dset.Tables(0).Rows(rowcount).ItemArray(1)), 50) + " " + ks002Lib.TxtL(CStr(dset.Tables(0).Rows(rowcount).ItemArray(7)), 30) + " " + ks002Lib.TxtL(CStr(dset.Tables(0).Rows(rowcount).ItemArray(2)), 7) + " " + ks002Lib.TxtR(VB6.Format(((dset.Tables(0).Rows(rowcount).ItemArray(4)).ToString), "0.00"), 10) + " " + ks002Lib.TxtR(VB6.Format(((dset.Tables(0).Rows(rowcount).ItemArray(6)).ToString), "0.00"), 16)

                        Pb(J) = ks002Lib.TxtL(CStr(rowcount + 1), 3) + " " + ks002Lib.TxtL(CStr(dset.Tables(0).Rows(rowcount).ItemArray(1)), 50) + " " + ks002Lib.TxtL(CStr(dset.Tables(0).Rows(rowcount).ItemArray(7)), 30) + " " + ks002Lib.TxtL(CStr(dset.Tables(0).Rows(rowcount).ItemArray(2)), 7) + " " + ks002Lib.TxtR(VB6.Format(((dset.Tables(0).Rows(rowcount).ItemArray(4)).ToString), "0.00"), 10) + " " + ks002Lib.TxtR(VB6.Format(((dset.Tables(0).Rows(rowcount).ItemArray(6)).ToString), "0.00"), 16)

                        J = J + 1
                        Pline = Pline + 1
                    Else
                        Ps(J) = ks002Lib.TxtL(CStr(rowcount + 1), 3) + " " + ks002Lib.TxtL(CStr(dset.Tables(0).Rows(rowcount).ItemArray(1)), 50) + " " + ks002Lib.TxtL(CStr(dset.Tables(0).Rows(rowcount).ItemArray(7)), 30) + " " + ks002Lib.TxtL(CStr(dset.Tables(0).Rows(rowcount).ItemArray(2)), 7) + " " + ks002Lib.TxtR(VB6.Format(((dset.Tables(0).Rows(rowcount).ItemArray(4)).ToString), "0.00"), 10) + " " + ks002Lib.TxtR(VB6.Format(((dset.Tables(0).Rows(rowcount).ItemArray(6)).ToString), "0.00"), 16)
                        Pb(J) = ks002Lib.TxtL(CStr(rowcount + 1), 3) + " " + ks002Lib.TxtL(CStr(dset.Tables(0).Rows(rowcount).ItemArray(1)), 50) + " " + ks002Lib.TxtL(CStr(dset.Tables(0).Rows(rowcount).ItemArray(7)), 30) + " " + ks002Lib.TxtL(CStr(dset.Tables(0).Rows(rowcount).ItemArray(2)), 7) + " " + ks002Lib.TxtR(VB6.Format(((dset.Tables(0).Rows(rowcount).ItemArray(4)).ToString), "0.00"), 10) + " " + ks002Lib.TxtR(VB6.Format(((dset.Tables(0).Rows(rowcount).ItemArray(6)).ToString), "0.00"), 16)
                        J = J + 1
                        Pline = Pline + 1
                    End If
                    ' T sums the SQL-computed Weight of every printed row. A null weight makes
                    ' CDbl throw and ends the routine in the Catch.
                    T = T + CDbl(dset.Tables(0).Rows(rowcount).ItemArray(6))
                Next
                ' The loop bounds are fixed when the loop starts, so Pline values from Pline to 53
                ' each add one blank line, and Pline ends at 54. For example, Pline 30 adds 24
                ' blank lines. When Pline is already 53 or more, no padding is added.
                If Pline < 53 Then
                    For N As Integer = Pline To 53
                        Ps(J) = "" : Pb(J) = "" : J = J + 1 : Pline = Pline + 1
                    Next
                End If
                Ps(J) = "-------------------------------------------------------------------------------------------------------------------------" : Pb(J) = "-------------------------------------------------------------------------------------------------------------------------" : J = J + 1 : Pline = Pline + 1

                ' The total is right-aligned to the 121-character width of the rule lines.
                Ps(J) = ks002Lib.TxtR("Total Weight        " + VB6.Format((T.ToString), "0.00"), 121) : Pb(J) = ks002Lib.TxtR("Total Weight        " + VB6.Format((T.ToString), "0.00"), 121) : J = J + 1 : Pline = Pline + 1
                Ps(J) = "-------------------------------------------------------------------------------------------------------------------------" : Pb(J) = "-------------------------------------------------------------------------------------------------------------------------" : J = J + 1 : Pline = Pline + 1
                Ps(J) = "" : Pb(J) = "" : J = J + 1 : Pline = Pline + 1
                Ps(J) = "" : Pb(J) = "" : J = J + 1 : Pline = Pline + 1
                Ps(J) = "              (Received By)                           (Checked By)                          (Authorised Sign.) " : Pb(J) = "              (Received By)                           (Checked By)                          (Authorised Sign.) " : J = J + 1 : Pline = Pline + 1
                ' Last marks the final line. J is set back to 0 after that line is written, and
                ' the copy loops below reuse it as their counter.
                Dim Last As Integer = J
                ' Pline is cleared because it is a shared field, so the next call starts from
                ' zero.
                Ps(J) = "-------------------------------------------------------------------------------------------------------------------------" + dchr.Coff + Chr(12) : Pb(J) = "-------------------------------------------------------------------------------------------------------------------------" + dchr.Coff + Chr(12) : J = 0
                Pline = 0
                ' Slots 0 to Last take Ps(0..Last) and the rest take Pb(0..Last).
                Dim lineprint(2 * Last + 1) As String
                For J = 0 To Last
                    lineprint(J) = Ps(J)
                Next
                ' X walks Pb from slot 0 while J fills the second half of lineprint.
                Dim X As Integer = 0
                ' J is Last + 1 here, one past the previous loop's end.
                For J = J To 2 * Last + 1
                    lineprint(J) = Pb(X)
                    X = X + 1
                Next

                ' Both branches end in File.WriteAllLines, which replaces any earlier contents.
                ' Both need the folder C:\Temp1 to exist, or the write throws into the Catch.
                If System.IO.File.Exists("C:\Temp1\Dispatch Detail.txt") Then
                    File.WriteAllLines("C:\Temp1\Dispatch Detail.txt", lineprint)
                Else
                    Dim obj As New StreamWriter("C:\Temp1\Dispatch Detail.txt")
                    obj.Close()
                    File.WriteAllLines("C:\Temp1\Dispatch Detail.txt", lineprint)
                End If
                ' The argument string is the text-file path followed by ",,,0". Process.Start
                ' returns without waiting for dpnt.exe to finish.
                Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\Dispatch Detail.txt,,,0")

            End If

        Catch ex As Exception
            ' ex.ToString shows the exception type, message and stack trace, not just the message.
            MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

End Class
End Namespace
