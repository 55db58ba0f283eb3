' Builds a fixed-width, plain-text print-out of one intimation entry, writes it to a file and
' starts an external program on that file. PRINTPREVIEW reads three result sets: the company row
' for branchno, the header row for txtentno, and that entry's item rows. The header query depends
' on txttype. It then fills the string array desg1 one line at a time. The index d points at the
' next free slot, and the form-level Pline counts lines on the current page. A page break is
' inserted before any item row once Pline reaches 26, and the totals, remarks and signature lines
' close the last page. The method depends on members outside itself: cn, adp, the data sets,
' branchno, MaxLine, Pline, dchr and ServerDateTime.
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_IR
    Inherits System.Windows.Forms.Form

#Region "Imprint Print Out"
    Sub PRINTPREVIEW()
        Try
            ' d is the next free index in desg1, and pg is the page number printed on each page's
            ' Contd line.
            Dim d As Integer = 0
            Pline = 0
            Dim pg As Integer = 1
            ' ck is MaxLine and serves as the base size of desg1, both here and in the resize that
            ' follows once the item count is known.
            Dim ck As Integer = MaxLine
            Dim desg1(ck) As String

            ' Company heading source: nine columns are selected, but only columns 0 to 2 of row 0
            ' are printed below.
            adp = New SqlClient.SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@Branch", cn)  '' Select Items from MstCmp table
            adp.SelectCommand.Parameters.AddWithValue("@Branch", branchno)
            ' Each data set is reset before its Fill so that Tables(0) holds only this call's
            ' rows. This matters because the code reads Tables(0) and Rows(0) directly.
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")

            ' The header query depends on txttype. "Direct" takes the department from the
            ' receiving employee. Any other value also joins purchase order lines and indents,
            ' which adds the indent's department as a tenth column.
            If txttype.Text = "Direct" Then
                adp = New SqlClient.SqlDataAdapter("SELECT dbo.TrnIntimation.CdIRNo, dbo.TrnIntimation.IRSeries, dbo.TrnMIN.ChlnNo, dbo.TrnIntimation.IRDate, dbo.TrnMIN.ChlnDt, dbo.MstLedger.LedNmE AS Supplier, dbo.MstGen.Name AS Department, dbo.TrnIntimation.IRRemks, MstEmp_1.empnm AS PreparedBy FROM dbo.MstEmp MstEmp_1 INNER JOIN dbo.TrnIntimation ON MstEmp_1.empid = dbo.TrnIntimation.IRBy INNER JOIN dbo.MstLedger INNER JOIN dbo.TrnMIN ON dbo.MstLedger.CdLed = dbo.TrnMIN.CdSupplier INNER JOIN dbo.MstEmp MstEmp_2 ON dbo.TrnMIN.CdReceivedBy = MstEmp_2.empid INNER JOIN dbo.MstGen ON MstEmp_2.depid = dbo.MstGen.MstID ON dbo.TrnIntimation.MINEntno = dbo.TrnMIN.EntNo WHERE (dbo.TrnIntimation.Branch = @Branch) AND (dbo.TrnIntimation.IsEditDel = 'C') AND dbo.TrnIntimation.entno=@EntNo AND (dbo.MstGen.MstName = 'DEPARTMENT') AND (dbo.TrnIntimation.IsEditDel = 'C') AND (dbo.TrnMIN.IsEditDel = 'C')", cn)
                adp.SelectCommand.Parameters.AddWithValue("@Branch", branchno)
                adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtentno.Text)
            Else
                ' DISTINCT is used because one entry can match several purchase order lines. Only
                ' Rows(0) of the result is ever read.
                adp = New SqlClient.SqlDataAdapter("SELECT DISTINCT TrnIntimation.CdIRNo, TrnIntimation.IRSeries, TrnMIN.ChlnNo, TrnIntimation.IRDate, TrnMIN.ChlnDt, MstLedger.LedNmE AS Supplier, MstGen.Name AS Department, TrnIntimation.IRRemks, MstEmp_1.empnm AS PreparedBy, MstGen_1.Name FROM TrnPurchaseOrder INNER JOIN TrnPOL ON TrnPurchaseOrder.EntNo = TrnPOL.EntNo INNER JOIN MstEmp MstEmp_1 INNER JOIN TrnIntimation ON MstEmp_1.empid = TrnIntimation.IRBy INNER JOIN MstLedger INNER JOIN TrnMIN ON MstLedger.CdLed = TrnMIN.CdSupplier INNER JOIN MstEmp MstEmp_2 ON TrnMIN.CdReceivedBy = MstEmp_2.empid INNER JOIN MstGen ON MstEmp_2.depid = MstGen.MstID ON TrnIntimation.MINEntno = TrnMIN.EntNo INNER JOIN TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo ON TrnPurchaseOrder.EntNo = TrnMINL.POEntNo INNER JOIN TrnIndent ON TrnPOL.indentno = TrnIndent.CdIndNo AND TrnPOL.indseries = TrnIndent.Series INNER JOIN MstGen MstGen_1 ON TrnIndent.CdDept = MstGen_1.MstID WHERE TrnIntimation.Branch = @Branch AND TrnIntimation.IsEditDel = 'C' AND TrnIntimation.EntNo = @EntNo AND MstGen.MstName = 'DEPARTMENT' AND TrnIntimation.IsEditDel = 'C' AND TrnMIN.IsEditDel = 'C' AND MstGen_1.MstName = 'DEPARTMENT'", cn)
                adp.SelectCommand.Parameters.AddWithValue("@Branch", branchno.ToString)
                adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtentno.Text)
            End If
            dsetM.Reset()
            ' If this header set or the company set comes back empty, the first Rows(0) access
            ' throws. The Catch then reports the error and no file is written.
            adp.Fill(dsetM, "MstItm")


            ' Item columns by index: 0 name, 1 unit, 2 location, 3 PO no, 4 to 7 PO, challan,
            ' received and approved quantities, 8 rate, 9 discount, 10 amount, 11 UnitQty, 12
            ' AppUnitqty.
            adp = New SqlClient.SqlDataAdapter("SELECT dbo.MstItm.ItemNmE, dbo.MstItm.Unit, dbo.MstGen.Name AS Location, dbo.TrnMINL.CdPONo, dbo.TrnMINL.POQty, dbo.TrnMINL.ChlnQty, dbo.TrnMINL.RecdQty, dbo.TrnMINL.Approvedqty, dbo.TrnMINL.Rate, dbo.TrnMINL.DisAmt, dbo.TrnMINL.Amount,dbo.TrnMINL.UnitQty,dbo.TrnMINL.AppUnitqty FROM dbo.MstItm INNER JOIN dbo.TrnMINL ON dbo.MstItm.CdItem = dbo.TrnMINL.CdItem INNER JOIN dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo INNER JOIN dbo.MstGen ON dbo.TrnMINL.CdLocation = dbo.MstGen.MstID INNER JOIN dbo.TrnIntimation ON dbo.TrnMIN.EntNo = dbo.TrnIntimation.MINEntno WHERE (dbo.MstItm.Data = 'ITM') AND (dbo.TrnMIN.IsEditDel = 'C') AND (dbo.MstGen.MstName = 'LOCATION') AND (dbo.TrnIntimation.Branch = @Branch) AND (dbo.TrnIntimation.IsEditDel = 'C') AND dbo.TrnIntimation.entno=@EntNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@Branch", branchno)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtentno.Text)
            cmd = New SqlClient.SqlCommand("SELECT dbo.MstItm.ItemNmE, dbo.MstItm.Unit, dbo.MstGen.Name AS Location, dbo.TrnMINL.CdPONo, dbo.TrnMINL.POQty, dbo.TrnMINL.ChlnQty, dbo.TrnMINL.RecdQty, dbo.TrnMINL.Approvedqty, dbo.TrnMINL.Rate, dbo.TrnMINL.DisAmt, dbo.TrnMINL.Amount FROM dbo.MstItm INNER JOIN dbo.TrnMINL ON dbo.MstItm.CdItem = dbo.TrnMINL.CdItem INNER JOIN dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo INNER JOIN dbo.MstGen ON dbo.TrnMINL.CdLocation = dbo.MstGen.MstID INNER JOIN dbo.TrnIntimation ON dbo.TrnMIN.EntNo = dbo.TrnIntimation.MINEntno WHERE (dbo.MstItm.Data = 'ITM') AND (dbo.TrnMIN.IsEditDel = 'C') AND (dbo.MstGen.MstName = 'LOCATION') AND (dbo.TrnIntimation.Branch = @Branch) AND (dbo.TrnIntimation.IsEditDel = 'C') AND dbo.TrnIntimation.entno=@EntNo", cn)
            cmd.Parameters.AddWithValue("@Branch", branchno)
            cmd.Parameters.AddWithValue("@EntNo", txtentno.Text)
            dset.Reset()
            adp.Fill(dset, "MstItm")

            ' Only the item set is checked here. An entry with no item rows ends the method before
            ' any file is written.
            If dset.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data Found.")
                Exit Sub
            End If
            Dim Rcnt As Integer = dset.Tables(0).Rows.Count
            Dim CalCul As String = dset.Tables(0).Rows.Count + ck
            Dim Inst As String
            Dim Inst2 As String
            ' CalCul and Inst are strings, so the comparison and the division rely on implicit
            ' numeric conversion.
            Inst = (CalCul / MaxLine)
            If Inst > 1 Then
                Inst2 = Fix(CDbl(Inst)).ToString
                ' Example with MaxLine 30 and 40 item rows: CalCul is 70 and Inst is 2.33, so
                ' Inst2 is 2. The array then gets an upper bound of 30 + 40 + (2 + 1) * 5 = 85.
                ReDim desg1(ck + dset.Tables(0).Rows.Count + ((CInt(Inst2) + 1) * 5))
            Else
                ReDim desg1(ck + dset.Tables(0).Rows.Count)
            End If

            desg1(d) = ""
            d = d + 1
            Pline = Pline + 1
            ' The company name picks one of three field widths. Up to 40 characters gets width 40
            ' between BBon and BBoff. Up to 48 gets width 48, wrapped in C96 and C80. Anything
            ' longer gets width 80 between Bon and Boff, so a 45-character name takes the middle
            ' branch.
            If dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 40 Then
                desg1(d) = dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 40), 40) & dchr.BBoff
            ElseIf dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 48 Then
                desg1(d) = dchr.C96 & dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 48), 48) & dchr.BBoff & dchr.C80
            Else
                desg1(d) = dchr.Bon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 80), 80) & dchr.Boff
            End If
            d = d + 1
            Pline = Pline + 1
            desg1(d) = ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(1), 80), 80)
            d = d + 1
            Pline = Pline + 1
            desg1(d) = ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(2), 80), 80)
            d = d + 1
            Pline = Pline + 1
            ' The print time comes from ServerDateTime and is centred within 80 columns like the
            ' address lines.
            desg1(d) = ks002Lib.StrCenter(ks002Lib.TxtL("Print-Out Date Time : " & ks002Lib.TxtL(ServerDateTime, 30), 80), 80) & ""
            d = d + 1
            Pline = Pline + 1
            ' These are ESC/P control codes. ESC "-1" and ESC "-0" turn underline on and off, and
            ' ESC "E" and ESC "F" turn bold on and off. They are kept out of the width used to
            ' centre the title.
            desg1(d) = Space((80 - Len("Intimation")) \ 2) & Chr(27) & "-1" & Chr(27) & "EIntimation" & Chr(27) & "F" & Chr(27) & "-0"
            d = d + 1
            Pline = Pline + 1
            ' Rules and data lines from here on are 132 characters wide. The first one carries the
            ' dchr.Con prefix, and the final rule ends with dchr.Coff.
            desg1(d) = dchr.Con & "------------------------------------------------------------------------------------------------------------------------------------"
            d = d + 1
            Pline = Pline + 1
            ' The intimation number is printed as series, a hyphen and then number, taken from
            ' header columns 1 and 0. The challan number comes from column 2.
            desg1(d) = "Intimation No    : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(1) + "-" + dsetM.Tables(0).Rows(0).ItemArray(0).ToString, 32) & "                               " & "Challan No       :  " & dsetM.Tables(0).Rows(0).ItemArray(2).ToString
            d = d + 1
            Pline = Pline + 1
            desg1(d) = "Intimation Date  : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(3), 32) & "                               " & "Challan Date     :  " + dsetM.Tables(0).Rows(0).ItemArray(4)
            d = d + 1
            Pline = Pline + 1

            ' Column 9 exists only in the non-Direct header query. Direct entries must therefore
            ' read the department from column 6.
            If txttype.Text = "Direct" Then
                desg1(d) = "Supplier         : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(5), 32) & "                               " & "Department       :  " + dsetM.Tables(0).Rows(0).ItemArray(6)

                d = d + 1
                Pline = Pline + 1
            Else
                desg1(d) = "Supplier         : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(5), 32) & "                               " & "Department       :  " + dsetM.Tables(0).Rows(0).ItemArray(9)

                d = d + 1
                Pline = Pline + 1
            End If
            desg1(d) = "------------------------------------------------------------------------------------------------------------------------------------"
            d = d + 1
            Pline = Pline + 1
            ' The heading names two AppQty columns. The row format below fills both with blank
            ' fields, and prints UnitQty between them.
            desg1(d) = "#  ItemName                            Unit PoNo    POQty  ChlnQty   RecdQty    AppQty  UnitQty  AppQty    Rate    Disc       Amount"
            d = d + 1
            Pline = Pline + 1
            desg1(d) = "------------------------------------------------------------------------------------------------------------------------------------"
            d = d + 1
            Pline = Pline + 1
            Dim j As Integer
            Dim tqty As Double
            tqty = 0
            Dim i As Integer = 0
            ' On page one the header leaves Pline at 13, so rows 1 to 13 fit and row 14 triggers
            ' the break. A continuation page restarts at Pline 9 and adds six header lines, so its
            ' item rows begin at Pline 15.
            For i = 0 To dset.Tables(0).Rows.Count - 1
                ' A page break is tested before every item row, once Pline has reached 26.
                ' After the break the header block is repeated and the current row is
                ' printed under it. Each break writes nine extra lines, so desg1 grows by nine.
                If Pline >= 26 Then
                    ' Preserve keeps every line already built. The extra nine slots cover the
                    ' Contd line, the form feed, the skipped slot and the six header lines.
                    ReDim Preserve desg1(UBound(desg1) + 9)
                    desg1(d) = "------------------------------------------------------------------------------------------------------------------------------------" + Str(pg) + " Contd..." + dchr.Coff
                    d = d + 1
                    Pline = Pline + 1
                    ' Chr(12) is the ASCII form-feed character, which ends the page.
                    desg1(d) = Chr(12)
                    d = d + 1
                    Pline = Pline + 1
                    pg = pg + 1

                    ' This slot is skipped and left unassigned. Pline is set to 9 so that a
                    ' continuation page reaches the break threshold after fewer item rows than
                    ' page one.
                    d = d + 1
                    Pline = 9

                    ' The dchr.Con prefix is repeated on the first header line of a continuation
                    ' page, because the Contd line before the form feed ended with dchr.Coff.
                    desg1(d) = dchr.Con & "Intimation No    : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(1) + "-" + dsetM.Tables(0).Rows(0).ItemArray(0).ToString, 32) & "                               " & "Challan No       :  " & dsetM.Tables(0).Rows(0).ItemArray(2).ToString
                    d = d + 1
                    Pline = Pline + 1
                    desg1(d) = "Intimation Date  : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(3), 32) & "                               " & "Challan Date     :  " + dsetM.Tables(0).Rows(0).ItemArray(4)
                    d = d + 1
                    Pline = Pline + 1
                    ' The continuation header takes Department from the same column as page one.
                    desg1(d) = "Supplier         : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(5), 32) & "                               " & "Department       :  " + dsetM.Tables(0).Rows(0).ItemArray(If(txttype.Text = "Direct", 6, 9))
                    d = d + 1
                    Pline = Pline + 1
                    desg1(d) = "------------------------------------------------------------------------------------------------------------------------------------"
                    d = d + 1
                    Pline = Pline + 1
                    desg1(d) = "#  ItemName                            Unit PoNo    POQty  ChlnQty   RecdQty    AppQty  UnitQty  AppQty    Rate    Disc       Amount"
                    d = d + 1
                    Pline = Pline + 1
                    desg1(d) = "------------------------------------------------------------------------------------------------------------------------------------"
                    d = d + 1
                    Pline = Pline + 1


                    ' This is the same row format as in the Else branch. The item that triggered
                    ' the break is printed under the new header rather than being skipped.
                    desg1(d) = ks002Lib.TxtL(i + 1, 2) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(i).ItemArray(0), 35) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(i).ItemArray(1), 4) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(i).ItemArray(3), 5) & " " & ks002Lib.TxtR(Format(dset.Tables(0).Rows(i).ItemArray(4).ToString, "0.00"), 7) & " " & ks002Lib.TxtR(Format(dset.Tables(0).Rows(i).ItemArray(5).ToString, "0.00"), 8) & " " & ks002Lib.TxtR(Format(dset.Tables(0).Rows(i).ItemArray(6).ToString, "0.00"), 9) & " " & ks002Lib.TxtR("", 7) & " " & ks002Lib.TxtR(Format(dset.Tables(0).Rows(i).ItemArray(11).ToString, "0.00"), 10) & " " & ks002Lib.TxtR("", 7) & " " & ks002Lib.TxtR(Format(dset.Tables(0).Rows(i).ItemArray(8).ToString, "0.00"), 7) & " " & ks002Lib.TxtR(Format(dset.Tables(0).Rows(i).ItemArray(9).ToString, "0.00"), 7) & " " & ks002Lib.TxtR(Format(dset.Tables(0).Rows(i).ItemArray(10).ToString, "0.00"), 12) & ""
                    d = d + 1
                    Pline = Pline + 1
                Else
                    ' Fixed widths in order: number 2, name 35, unit 4, PO no 5, then
                    ' right-aligned PO 7, challan 8, received 9, blank 7, UnitQty 10, blank 7,
                    ' rate 7, discount 7 and amount 12.
                    desg1(d) = ks002Lib.TxtL(i + 1, 2) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(i).ItemArray(0), 35) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(i).ItemArray(1), 4) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(i).ItemArray(3), 5) & " " & ks002Lib.TxtR(Format(dset.Tables(0).Rows(i).ItemArray(4).ToString, "0.00"), 7) & " " & ks002Lib.TxtR(Format(dset.Tables(0).Rows(i).ItemArray(5).ToString, "0.00"), 8) & " " & ks002Lib.TxtR(Format(dset.Tables(0).Rows(i).ItemArray(6).ToString, "0.00"), 9) & " " & ks002Lib.TxtR("", 7) & " " & ks002Lib.TxtR(Format(dset.Tables(0).Rows(i).ItemArray(11).ToString, "0.00"), 10) & " " & ks002Lib.TxtR("", 7) & " " & ks002Lib.TxtR(Format(dset.Tables(0).Rows(i).ItemArray(8).ToString, "0.00"), 7) & " " & ks002Lib.TxtR(Format(dset.Tables(0).Rows(i).ItemArray(9).ToString, "0.00"), 7) & " " & ks002Lib.TxtR(Format(dset.Tables(0).Rows(i).ItemArray(10).ToString, "0.00"), 12) & ""
                    d = d + 1
                    Pline = Pline + 1
                End If
                ' The total adds column 10 (Amount) for every row, whichever page the row lands
                ' on. A null or non-numeric amount makes CDbl throw, which the Catch reports.
                tqty = tqty + CDbl(dset.Tables(0).Rows(i).ItemArray(10))


            Next i
            ' The bounds are fixed when the loop starts. For example, Pline 20 runs j from 20 to
            ' 24, adding five blank lines and leaving Pline at 25. A page already at 24 or beyond
            ' gets no filler.
            If Pline < 24 Then
                For j = Pline To 24
                    desg1(d) = ""
                    d = d + 1
                    Pline = Pline + 1
                Next j
            End If
            desg1(d) = "------------------------------------------------------------------------------------------------------------------------------------"
            d = d + 1
            Pline = Pline + 1
            ' The total line uses widths 35, 75 and 20. The same tqty is passed to
            ' ks002Lib.NumToText and is also printed as a right-aligned 0.00 figure.
            desg1(d) = dchr.Bon & ks002Lib.TxtL("Total Amount :", 35) & ks002Lib.TxtL(ks002Lib.NumToText(tqty), 75) & ks002Lib.TxtR(Format(tqty.ToString, "0.00"), 20) & dchr.Boff
            d = d + 1
            Pline = Pline + 1
            desg1(d) = "------------------------------------------------------------------------------------------------------------------------------------" & dchr.Coff
            d = d + 1
            Pline = Pline + 1
            ' Remarks come from header column 7, and are cut to 32 characters.
            desg1(d) = "Remarks     :  " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(7), 32)
            d = d + 1
            Pline = Pline + 1
            desg1(d) = "Note        :  "
            d = d + 1
            Pline = Pline + 1
            desg1(d) = ""
            d = d + 1
            Pline = Pline + 1
            desg1(d) = ""
            d = d + 1
            Pline = Pline + 1
            ' Prepared By comes from header column 8. The trailing form feed ends the last page.
            desg1(d) = "Prepared By :  " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(8), 32) & "               Authorised Sign." & Chr(12)
            ' Pline is form-level, so it is zeroed here as well as at the start of the method.
            d = 0
            Pline = 0

            ' Both branches finish with the same WriteAllLines. The folder C:\Temp1 has to exist;
            ' if it does not, the write throws, the Catch shows the message, and dpnt.exe is not
            ' started.
            If File.Exists("C:\Temp1\Intimation.txt") = True Then
                System.IO.File.WriteAllLines("C:\Temp1\Intimation.txt", desg1)
            Else
                Dim MyFileStream As StreamWriter
                MyFileStream = New StreamWriter("C:\Temp1\Intimation.txt")
                MyFileStream.Close()
                System.IO.File.WriteAllLines("C:\Temp1\Intimation.txt", desg1)
            End If
            ' dpnt.exe receives one argument string: the file path followed by ",,,,0".
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\Intimation.txt,,,,0")

        Catch ex As Exception
            ' Any failure above lands here: missing rows, a null amount or a file error. The full
            ' exception text is shown, and the method ends without starting the external program.
            MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

End Class
End Namespace
