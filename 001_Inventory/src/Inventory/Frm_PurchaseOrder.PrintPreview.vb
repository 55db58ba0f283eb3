' Builds a printable text version of the purchase order whose entry number is in txtpocode for the
' current branch, writes it to C:\Temp1\PO.txt and starts C:\Temp1\dpnt.exe on that file. The
' order must be approved unless IsPrintPO is set. Next the company, order header, order lines and
' department names are loaded into form-level datasets through the shared connection cn and
' adapter adp. Those datasets are then laid out line by line into the rowfile array. The counter i
' is the next array slot and Pline counts lines on the current printed page, and a page breaks
' once Pline reaches 45.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_PurchaseOrder
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Any exception from a query, a missing row or the file write falls to the Catch at the end,
    ''' so the method itself never throws.
    ''' </summary>
    Sub printpriview()
        Try
            Dim cmd1, cmd4 As Object

            Dim i As Integer = 0
            Dim Total As Double
            ' Eighty slots are reserved for the fixed header and footer lines. The array is
            ' re-dimensioned later, once the number of order lines is known.
            Dim RowsUsedInFileLast As Integer = 80
            Dim C As Integer
            Dim C1 As Integer
            Dim C2 As Integer
            Dim sw As StreamWriter
            Dim tot As String
            Dim a, b As Integer
            Dim unit As String

            Dim rowfile(RowsUsedInFileLast) As String
            ' Uses the same joins and filters as the order-line query further down, so only an
            ' order that would print item rows can report an approval status. The first matching
            ' row's ApproveStatus is read.
            cmd1 = New SqlCommand("SELECT TrnPurchaseOrder.ApproveStatus FROM  dbo.TrnPurchaseOrder INNER JOIN dbo.TrnPOL ON dbo.TrnPurchaseOrder.EntNo = dbo.TrnPOL.EntNo INNER JOIN dbo.MstItm ON dbo.TrnPOL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID WHERE (dbo.TrnPurchaseOrder.IsEditDel = 'C') AND (dbo.MstItm.Data = 'ITM') AND dbo.TrnPurchaseOrder.EntNo=@EntNo and  dbo.TrnPurchaseOrder.Branchno = @BranchNo AND dbo.MstGen.MstName = 'UNIT'", cn)
            cmd1.Parameters.AddWithValue("@EntNo", txtpocode.Text)
            cmd1.Parameters.AddWithValue("@BranchNo", branchno & "")
            cn.Close()
            cn.Open()
            drpo = cmd1.ExecuteReader

            ' When the order has no matching rows, Read returns False and approve keeps its
            ' default "P", which the check below treats as not approved.
            drpo.Read()
            Dim approve As String = "P"
            If drpo.HasRows = True Then
                approve = drpo(0).ToString.ToUpper
            End If
            cn.Close()
            drpo.Close()
            ' IsPrintPO bypasses the approval check. Otherwise only an upper-cased status of "A"
            ' lets printing continue.
            If IsPrintPO = False Then
                If approve = "A" Then
                Else
                    MsgBox("PO Not Approved , So, You Can't Print PO ! ! !")
                    Exit Sub
                End If
            End If

            ' Company header for the branch. Only row 0 is used below: column 0 is the name and
            ' columns 1 and 2 are the two address lines. An empty result raises an exception when
            ' row 0 is read.
            adp = New SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@BranchNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@BranchNo", branchno & "")
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")

            ' Order header joined to the party ledger. The code reads it by position: 0 Series, 1
            ' PO number, 2 date, 3 ref no, 4–13 T1–T10 terms, 14 party name, 15–16 address, 17
            ' mobile.
            adp = New SqlDataAdapter("SELECT Series, CdPoNo, PODate, RefNo, T1, T2, T3, T4, T5, T6, T7, T8, T9, T10,dbo.MstLedger.LedNmE, dbo.MstLedger.Address1, dbo.MstLedger.Address2,dbo.MstLedger.Mobile FROM  dbo.TrnPurchaseOrder INNER JOIN dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed WHERE dbo.TrnPurchaseOrder.EntNo=@EntNo and IsEditDel = 'C' AND Branchno = @BranchNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtpocode.Text)
            adp.SelectCommand.Parameters.AddWithValue("@BranchNo", branchno & "")
            ds.Reset()
            adp.Fill(ds, "TrnPurchaseO")

            ' One row per order line. The code reads these positions: 0 item name, 1 purchase unit
            ' name, 2 quantity, 3 rate, 4 discount, 5 amount, 6 line unit, 7 unit quantity.
            adp = New SqlDataAdapter("SELECT dbo.MstItm.ItemNmE,  dbo.MstGen.Name, dbo.TrnPOL.POQty, dbo.TrnPOL.Rate, dbo.TrnPOL.Disc, dbo.TrnPOL.Amt,dbo.TrnPOL.unit AS unitdis,dbo.TrnPOL.Unitqty FROM  dbo.TrnPurchaseOrder INNER JOIN dbo.TrnPOL ON dbo.TrnPurchaseOrder.EntNo = dbo.TrnPOL.EntNo INNER JOIN dbo.MstItm ON dbo.TrnPOL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID WHERE (dbo.TrnPurchaseOrder.IsEditDel = 'C') AND (dbo.MstItm.Data = 'ITM') AND dbo.TrnPurchaseOrder.EntNo=@EntNo and  dbo.TrnPurchaseOrder.Branchno = @BranchNo AND dbo.MstGen.MstName = 'UNIT'", cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtpocode.Text)
            adp.SelectCommand.Parameters.AddWithValue("@BranchNo", branchno & "")
            dset.Reset()
            adp.Fill(dset, "TrnPurchaseOrder")
            Dim department As String
            department = ""

            ' For indent-based orders, departments come from the indents that the order lines
            ' reference. Otherwise they come from each line's DepId.
            If cmbpotype.Text = "Indent" Then
                adp = New SqlDataAdapter("SELECT DISTINCT dbo.MstGen.Name FROM dbo.MstGen INNER JOIN dbo.TrnIndent ON dbo.MstGen.MstID = dbo.TrnIndent.CdDept INNER JOIN dbo.TrnPurchaseOrder INNER JOIN dbo.TrnPOL ON dbo.TrnPurchaseOrder.EntNo = dbo.TrnPOL.EntNo ON dbo.TrnIndent.CdIndNo = dbo.TrnPOL.indentno AND dbo.TrnIndent.Series = dbo.TrnPOL.indseries WHERE (dbo.TrnPurchaseOrder.IsEditDel = 'C') AND dbo.TrnPurchaseOrder.EntNo=@EntNo AND dbo.TrnPurchaseOrder.Branchno = @BranchNo AND dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIndent.IsEditDel = 'C'", cn)
                adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                adp.SelectCommand.Parameters.AddWithValue("@BranchNo", branchno & "")
                cmd4 = New SqlCommand("SELECT DISTINCT dbo.MstGen.Name FROM dbo.MstGen INNER JOIN dbo.TrnIndent ON dbo.MstGen.MstID = dbo.TrnIndent.CdDept INNER JOIN dbo.TrnPurchaseOrder INNER JOIN dbo.TrnPOL ON dbo.TrnPurchaseOrder.EntNo = dbo.TrnPOL.EntNo ON dbo.TrnIndent.CdIndNo = dbo.TrnPOL.indentno AND dbo.TrnIndent.Series = dbo.TrnPOL.indseries WHERE (dbo.TrnPurchaseOrder.IsEditDel = 'C') AND dbo.TrnPurchaseOrder.EntNo=@EntNo AND dbo.TrnPurchaseOrder.Branchno = @BranchNo AND dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIndent.IsEditDel = 'C'", cn)
                cmd4.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                cmd4.Parameters.AddWithValue("@BranchNo", branchno & "")
                dsetM.Reset()
                adp.Fill(dsetM, "TrnPurchaseOrder")
            Else
                adp = New SqlDataAdapter("SELECT DISTINCT dbo.MstGen.Name FROM dbo.TrnPOL INNER JOIN dbo.MstGen ON dbo.TrnPOL.DepId = dbo.MstGen.MstID INNER JOIN dbo.TrnPurchaseOrder ON dbo.TrnPOL.EntNo = dbo.TrnPurchaseOrder.EntNo WHERE (dbo.TrnPurchaseOrder.IsEditDel = 'C') AND dbo.TrnPurchaseOrder.EntNo=@EntNo AND dbo.TrnPurchaseOrder.Branchno = @BranchNo AND dbo.MstGen.MstName = 'DEPARTMENT'", cn)
                adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                adp.SelectCommand.Parameters.AddWithValue("@BranchNo", branchno & "")
                dsetM.Reset()
                adp.Fill(dsetM, "TrnPurchaseOrder")
                ' In the non-indent case, the printed department is the text in the grid's
                ' department box rather than the names just queried.
                department = gridtxtdepartment.TextBox1.Text
            End If
            Dim department1 As String
            department1 = ""

            If dsetM.Tables(0).Rows.Count = 0 Then

            Else
                ' Joins the distinct department names, each followed by a comma. The Mid call then
                ' drops the final character. For example, Stores and Maintenance give
                ' "Stores,Maintenance,", which becomes "Stores,Maintenance".
                For a = 0 To dsetM.Tables(0).Rows.Count - 1
                    department1 = department1 + dsetM.Tables(0).Rows(a).ItemArray(0) + ","
                Next
                department1 = Mid(department1, 1, department1.Length - 1)
            End If

            ' This check comes after all queries have run, so an order with no printable lines
            ' still costs the earlier round trips before the message appears.
            If dset.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data Found.")
                Exit Sub
            End If
            ' tot is a String, so the Double quotient is stored as text. With Option Strict Off,
            ' the comparison below converts it back to a number.
            tot = (dset.Tables(0).Rows.Count + RowsUsedInFileLast) / MaxLine 'total print row 60
            If tot > 1 Then
                ' Takes the whole-number part by cutting the text at the decimal point. For
                ' example, with MaxLine 60 and 25 lines, (25+80)/60 gives "1.75", so unit is "1"
                ' and the upper bound becomes 80+25+(1+1)*5 = 115. That leaves five extra slots
                ' per possible page for continuation headings.
                C = InStr(tot, ".")
                unit = If(C > 0, Mid(tot, 1, C - 1), tot)
                ReDim rowfile(RowsUsedInFileLast + dset.Tables(0).Rows.Count + (CInt(unit) + 1) * 5)
            Else
                ' ReDim without Preserve replaces the array. This is harmless here because nothing
                ' has been written to it yet.
                ReDim rowfile(RowsUsedInFileLast + dset.Tables(0).Rows.Count)
            End If

            ''''''''''''''header

            rowfile(i) = ""
            i += 1
            ' Pline counts lines on the current page and is reset here, so a run that ended
            ' early does not affect this one.
            Pline = 0
            Pline += 1
            ' The company-name length picks one of three layouts. Up to 40 characters uses width
            ' 40 with the dchr.BBon/BBoff codes. From 41 to 48 characters (a 45-character name,
            ' for example) uses width 48, also wrapped in C96 and C80. Anything longer uses width
            ' 80 with Bon/Boff.
            If (dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 40) Then
                rowfile(i) = dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 40), 40) & dchr.BBoff
            ElseIf (dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 48) Then
                rowfile(i) = dchr.C96 & dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 48), 48) & dchr.BBoff & dchr.C80
            Else
                rowfile(i) = dchr.Bon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 80), 80) & dchr.Boff
            End If
            i += 1
            Pline += 1

            Pline += 1
            ' The first and second address lines of the company are centred at width 96 after the
            ' dchr.C96 code.
            rowfile(i) = dchr.C96 & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(1), 96), 96)
            i += 1
            Pline += 1

            Pline += 1
            rowfile(i) = dchr.C96 & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(2), 96), 96)
            i += 1

            Pline += 1
            ' ServerDateTime is printed as the time of the print-out, cut or padded by TxtL to 30
            ' characters.
            rowfile(i) = "Print-Out Date Time : " & ks002Lib.TxtL(ServerDateTime, 30) & ""
            i += 1
            Pline += 1
            rowfile(i) = ""
            i += 1
            Pline += 1
            ' The heading text is surrounded by raw printer escape sequences. These go into the
            ' file unchanged for the printing program to pass on.
            rowfile(i) = "                               " & ChrW(27) & "-1" & ChrW(27) & "EPurchase Order" & ChrW(27) & "F" & ChrW(27) & "-0"

            i += 1
            Pline += 1
            rowfile(i) = "To,                                     "
            i += 1
            Pline += 1
            ' The left 40 columns carry the party name and address lines. The right side carries
            ' the PO number as Series-CdPoNo, then the date in dd/MM/yyyy, then the ref no.
            rowfile(i) = ks002Lib.TxtL(ds.Tables(0).Rows(0).ItemArray(14).ToString, 40) & "                         P.O. No. : " _
                                    & ds.Tables(0).Rows(0).ItemArray(0).ToString _
                                    & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString
            i += 1
            Pline += 1

            rowfile(i) = ks002Lib.TxtL(ds.Tables(0).Rows(0).ItemArray(15).ToString, 40) & "                         Date     : " _
                                   & Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
            i += 1
            Pline += 1

            rowfile(i) = ks002Lib.TxtL(ds.Tables(0).Rows(0).ItemArray(16).ToString, 40) & "                         Ref. No. : " _
                                   & ds.Tables(0).Rows(0).ItemArray(3).ToString
            i += 1
            Pline += 1
            rowfile(i) = ""
            i += 1
            Pline += 1

            rowfile(i) = "Mobile No.:" & ks002Lib.TxtL(ds.Tables(0).Rows(0).ItemArray(17).ToString, 10) & "              And subsequent discussion held with you."
            i += 1
            Pline += 1
            rowfile(i) = "-------------------------------------------------------------------------------------------------------"
            i += 1
            Pline += 1
            ' Prints department1 (the comma-joined indent departments) for indent orders, and the
            ' grid text otherwise.
            If cmbpotype.Text = "Indent" Then
                rowfile(i) = "Department  : " + department1 + ""
                i += 1
                Pline += 1
            Else
                rowfile(i) = "Department  : " + department + ""
                i += 1
                Pline += 1
            End If

            rowfile(i) = "-------------------------------------------------------------------------------------------------------"
            i += 1
            Pline += 1
            ' ChrW(15) and ChrW(18) are control characters that bracket this sentence for the
            ' printer.
            rowfile(i) = ChrW(15) & "With reference to your mentioned offer, we are pleased to issue this P.O. for the supply of items mentioned here below." & ChrW(18)
            i += 1
            Pline += 1

            rowfile(i) = "-------------------------------------------------------------------------------------------------------"
            i += 1
            Pline += 1

            ' The column order here must match the field order built in both branches of the item
            ' loop below.
            rowfile(i) = "Sr  Item                           Unit   UnitQty   P.Unit    Qty    Rate    Dis      Amount"
            i += 1

            Pline += 1
            rowfile(i) = "-------------------------------------------------------------------------------------------------------"
            i += 1
            Pline += 1
            Total = 0

            ' Each order line takes one row. b+1 is the printed serial number, and the page
            ' counter decides whether this row also closes the page.
            For b = 0 To dset.Tables(0).Rows.Count - 1
                ' Once Pline has reached 45, the current item line ends with a form feed. Pline
                ' then restarts at 0 and a short continuation heading is added. The heading is the
                ' PO number, the date and the column titles, which takes four lines and leaves
                ' Pline at 4.
                If (Pline >= 45) Then
                    rowfile(i) = ks002Lib.TxtL(b + 1, 3) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(b).ItemArray(0), 30) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(b).ItemArray(6).ToString, 4) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(b).ItemArray(7).ToString, 9) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(b).ItemArray(1).ToString, 7) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(b).ItemArray(2).ToString, 7) & " " _
                     & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(b).ItemArray(3).ToString, "0.00"), 7) & " " _
                     & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(b).ItemArray(4).ToString, "0.00"), 6) & "  " _
                     & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(b).ItemArray(5).ToString, "0.00"), 10) & vbFormFeed
                    i += 1
                    Pline = 0
                    rowfile(i) = "P.O. No. : " + ds.Tables(0).Rows(0).ItemArray(0).ToString _
                                    & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString _
                                   & "  Date : " + Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
                    i += 1
                    Pline += 1
                    rowfile(i) = "-------------------------------------------------------------------------------------------------------"
                    i += 1
                    Pline += 1
                    rowfile(i) = "Sr  Item                           Unit   UnitQty   P.Unit    Qty    Rate    Dis      Amount"
                    i += 1

                    Pline += 1
                    rowfile(i) = "-------------------------------------------------------------------------------------------------------"
                    i += 1
                    Pline += 1
                Else
                    ' Normal row. Unit quantity goes through Val and "0.00". Rate, discount and
                    ' amount are each formatted to two decimals and right-aligned so the columns
                    ' line up under the headings.
                    rowfile(i) = ks002Lib.TxtL((b + 1), 3) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(b).ItemArray(0).ToString, 30) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(b).ItemArray(6).ToString, 4) & " " & ks002Lib.TxtR(Format(Val(dset.Tables(0).Rows(b).ItemArray(7).ToString), "0.00"), 9) & " " _
                    & ks002Lib.TxtR(dset.Tables(0).Rows(b).ItemArray(1).ToString, 7) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(b).ItemArray(2).ToString, 7) & " " _
                    & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(b).ItemArray(3).ToString, "0.00"), 7) & " " _
                    & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(b).ItemArray(4).ToString, "0.00"), 6) & "  " _
                    & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(b).ItemArray(5).ToString, "0.00"), 10)
                    i += 1
                    Pline += 1
                End If
                ' The order total adds each line's stored amount, not a value recomputed from
                ' quantity, rate and discount. A null amount makes CDbl throw, which ends in the
                ' Catch.
                Total = Total + CDbl(dset.Tables(0).Rows(b).ItemArray(5))
            Next
            ' Pads the last page with blank rows from Pline up to 45 inclusive, so the totals and
            ' terms start at a fixed depth. For example, Pline 30 adds 16 blank rows. A page that
            ' just broke is not padded.
            If Pline < 45 Then
                C1 = Pline
                For C2 = C1 To 45
                    rowfile(i) = ""
                    i += 1
                    Pline += 1
                Next
            End If
            rowfile(i) = "-------------------------------------------------------------------------------------------------------"
            i += 1
            Pline += 1
            ' The total is formatted to two decimals and right-aligned in 75 columns after the
            ' label.
            rowfile(i) = "Total Amount Rs. " & ks002Lib.TxtR(VB6.Format(Total.ToString, "0.00"), 75)
            i += 1
            Pline += 1

            rowfile(i) = "-------------------------------------------------------------------------------------------------------"
            i += 1
            Pline += 1

            ' The ten order terms T1–T10 are printed in two 65-wide columns: T1–T5 on the left as
            ' items 1–5 and T6–T10 on the right as items 6–10. The block starts with dchr.Con and
            ' is closed by dchr.Coff on the last terms line.
            rowfile(i) = dchr.Con & ks002Lib.TxtL("(1) Delivery Terms : " & ds.Tables(0).Rows(0).ItemArray(4).ToString, 65) & ks002Lib.TxtL("  (6) Payment Terms : " & ds.Tables(0).Rows(0).ItemArray(9).ToString, 65)
            i += 1
            Pline += 1
            rowfile(i) = ks002Lib.TxtL("(2) P & F : " & ds.Tables(0).Rows(0).ItemArray(5).ToString, 65) & ks002Lib.TxtL("  (7) Insurance : " & ds.Tables(0).Rows(0).ItemArray(10).ToString, 65)
            i += 1
            Pline += 1
            rowfile(i) = ks002Lib.TxtL("(3) Excise Duty : " & ds.Tables(0).Rows(0).ItemArray(6).ToString, 65) & ks002Lib.TxtL("  (8) Despatch Instruction : " & ds.Tables(0).Rows(0).ItemArray(11).ToString, 65)
            i += 1
            Pline += 1
            rowfile(i) = ks002Lib.TxtL("(4) CST/VAT : " & ds.Tables(0).Rows(0).ItemArray(7).ToString, 65) & ks002Lib.TxtL("  (9) The Above Prices are : " & ds.Tables(0).Rows(0).ItemArray(12).ToString, 65)
            i += 1
            Pline += 1
            rowfile(i) = ks002Lib.TxtL("(5) Fright :  " & ds.Tables(0).Rows(0).ItemArray(8).ToString, 65) & ks002Lib.TxtL("  (10) Other : " & ds.Tables(0).Rows(0).ItemArray(13).ToString, 45)
            i += 1
            Pline += 1

            rowfile(i) = ""
            i += 1
            Pline += 1
            rowfile(i) = "* Specific Instractions : Exc. Gate Pass To Be Provided."
            i += 1
            Pline += 1
            ' The escape pairs around this heading are sent to the printer unchanged, like the
            ' main title.
            rowfile(i) = ChrW(27) & "ETerms & Condition" & ChrW(27) & "F"
            i += 1
            Pline += 1
            rowfile(i) = "(1) Unless specified otherwise mentioned above includes Packing,Insurance,Freight,sales tax,ExciseDuty,erretion & Commisioning charge etc."
            i += 1
            Pline += 1
            rowfile(i) = "(2) Transpoter Copy of invoice is requrired for execisable goods. "
            i += 1
            Pline += 1
            rowfile(i) = "(3) Material supplied should be guaranteed  for minimum 12 Month and shall be subject to approval at our works. "
            i += 1
            Pline += 1
            ' The final form feed ejects the last page. Resetting i and Pline leaves the
            ' form-level page counter at zero for the next call.
            rowfile(i) = "(4) Without sals tax registration 10% shall be deducted from bill value." & dchr.Coff & vbFormFeed
            i = 0
            Pline = 0

            ' Both branches finish with WriteAllLines, which replaces the file's contents. Unused
            ' array slots after the last line are written as empty lines. The C:\Temp1 folder must
            ' already exist, or the write throws into the Catch.
            If File.Exists("C:\Temp1\PO.txt") Then
                File.WriteAllLines("C:\Temp1\PO.txt", rowfile)
            Else
                sw = New StreamWriter("C:\Temp1\PO.txt")
                sw.Close()
                File.WriteAllLines("C:\Temp1\PO.txt", rowfile)
            End If

            ' The file path followed by ",,,0" is passed as a single argument string.
            ' Process.Start returns without waiting for the program to finish.
            System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\PO.txt,,,0")

        Catch ex As Exception
            ' The full exception text, including the stack trace, is shown to the user. The method
            ' then returns normally, so callers cannot tell whether anything was printed.
            MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
