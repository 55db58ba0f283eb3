' Builds a printable text version of the purchase order whose entry number is in txtpocode, then
' hands it to an external program. It first reads the order's approval status and stops unless the
' status is "A" or IsPrintPO is set. It then fills four data sets on the shared connection cn:
' company details, the order header with supplier, the order lines, and department names. These
' are laid out line by line into the Plines array, while the form-level Pline counter tracks the
' position on the page to place page breaks and padding. The lines are written to C:\Temp1\PO.txt,
' and that path is passed to C:\Temp1\dpnt.exe.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form

    Public Sub PrintPreveiwNew()
        ' Pline is a form-level field counting lines on the current page; it starts at 1 here and
        ' is compared with 41 and 44 below to decide page breaks and bottom padding.
        Pline = 1
        Dim status As String
        Dim cmd
        Try
            Dim i As Integer = 0
            ' Dn is the spare line allowance: Plines first gets 81 slots (0 to 80) and is resized
            ' once the number of item rows is known.
            Dim Dn As Integer = 80
            Dim Plines(Dn) As String
            ' Reads only ApproveStatus for this entry number in this branch, limited to rows whose
            ' IsEditDel is 'C'.
            cmd = New SqlClient.SqlCommand("SELECT TrnPurchaseOrder.ApproveStatus FROM  dbo.TrnPurchaseOrder INNER JOIN dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed WHERE dbo.TrnPurchaseOrder.EntNo=@EntNo and IsEditDel = 'C' AND Branchno = @Branchno", cn)
            cmd.Parameters.AddWithValue("@EntNo", txtpocode.Text)
            cmd.Parameters.AddWithValue("@Branchno", branchno)
            ' Closing before opening lets Open succeed whether or not another routine left cn
            ' open.
            cn.Close()
            cn.Open()
            drpo = cmd.ExecuteReader()
            drpo.Read()
            ' "P" is the fallback when no row matches, so an order that isn't found is treated
            ' like an unapproved one; a found value is upper-cased, so "a" also counts as
            ' approved.
            status = "P"
            If (drpo.HasRows = True) Then
                status = drpo.Item(0).ToString.ToUpper
            End If
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If

            drpo.Close()

            ' The approval gate applies only while IsPrintPO is False; when it is True, any status
            ' prints.
            If IsPrintPO = False Then
                If status = "A" Then

                Else
                    MsgBox("PO Not Approved , So, You Can't Print PO ! ! !")
                    Exit Sub
                End If

            End If
            ' cn was closed after the status read, so it is reopened for the data adapters.
            cn.Open()
            ' The header block reads these by position: ItemArray(0) is CmpNme, (1) and (2) the
            ' address lines, (6) Email, (9) GstNo and (10) GstDt.
            adp = New SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2,GstNo,GstDt FROM MstCmp where CmpNo=@Branchno", cn)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno)
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")
            ' Positions used later: 0 Series, 1 CdPoNo, 2 PODate, 3 RefNo, 4 to 13 the terms T1 to
            ' T10, and 14 to 17 the supplier name, two address lines and mobile.
            adp = New SqlDataAdapter("SELECT Series, CdPoNo, PODate, RefNo, T1, T2, T3, T4, T5, T6, T7, T8, T9, T10,dbo.MstLedger.LedNmE, dbo.MstLedger.Address1, dbo.MstLedger.Address2,dbo.MstLedger.Mobile FROM  dbo.TrnPurchaseOrder INNER JOIN dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed WHERE dbo.TrnPurchaseOrder.EntNo=@EntNo and IsEditDel = 'C' AND Branchno = @Branchno", cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtpocode.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno)
            ds.Reset()
            adp.Fill(ds, "TrnPurchaseO")


            ' Item row positions: 0 item name, 1 unit name, 2 quantity, 3 rate, 4 discount, 5
            ' amount, 6 unitdis, 7 Unitqty. Lines with zero quantity are excluded, so they neither
            ' print nor count toward the total.
            adp = New SqlDataAdapter("SELECT dbo.MstItm.ItemNmE,  dbo.MstGen.Name, dbo.TrnPOL.POQty, dbo.TrnPOL.Rate, dbo.TrnPOL.Disc, dbo.TrnPOL.Amt,dbo.TrnPOL.unit AS unitdis,dbo.TrnPOL.Unitqty FROM  dbo.TrnPurchaseOrder INNER JOIN dbo.TrnPOL ON dbo.TrnPurchaseOrder.EntNo = dbo.TrnPOL.EntNo INNER JOIN dbo.MstItm ON dbo.TrnPOL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID WHERE (dbo.TrnPurchaseOrder.IsEditDel = 'C') AND (dbo.MstItm.Data = 'ITM') AND dbo.TrnPurchaseOrder.EntNo=@EntNo and  dbo.TrnPurchaseOrder.Branchno = @Branchno AND dbo.MstGen.MstName = 'UNIT' AND (TrnPOL.POQty <> 0)", cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtpocode.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno)
            dset.Reset()
            adp.Fill(dset, "TrnPurchaseOrder")

            Dim Ldept As String
            Dim Ldept1 As String

            Ldept = ""

            ' Indent orders take departments from the indents linked to each PO line; other types
            ' take them from each line's DepId. DISTINCT keeps a department shared by several
            ' lines from repeating.
            If cmbpotype.Text = "Indent" Then
                adp = New SqlDataAdapter("SELECT DISTINCT dbo.MstGen.Name FROM dbo.MstGen INNER JOIN dbo.TrnIndent ON dbo.MstGen.MstID = dbo.TrnIndent.CdDept INNER JOIN dbo.TrnPurchaseOrder INNER JOIN dbo.TrnPOL ON dbo.TrnPurchaseOrder.EntNo = dbo.TrnPOL.EntNo ON dbo.TrnIndent.CdIndNo = dbo.TrnPOL.indentno AND dbo.TrnIndent.Series = dbo.TrnPOL.indseries WHERE (dbo.TrnPurchaseOrder.IsEditDel = 'C') AND dbo.TrnPurchaseOrder.EntNo=@EntNo AND dbo.TrnPurchaseOrder.Branchno = @Branchno AND dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIndent.IsEditDel = 'C'", cn)
                adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno)
                dsetM.Reset()
                adp.Fill(dsetM, "TrnPurchaseOrder")
            Else
                adp = New SqlDataAdapter("SELECT DISTINCT dbo.MstGen.Name FROM dbo.TrnPOL INNER JOIN dbo.MstGen ON dbo.TrnPOL.DepId = dbo.MstGen.MstID INNER JOIN dbo.TrnPurchaseOrder ON dbo.TrnPOL.EntNo = dbo.TrnPurchaseOrder.EntNo WHERE (dbo.TrnPurchaseOrder.IsEditDel = 'C') AND dbo.TrnPurchaseOrder.EntNo=@EntNo AND dbo.TrnPurchaseOrder.Branchno = @Branchno AND dbo.MstGen.MstName = 'DEPARTMENT'", cn)
                adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno)
                dsetM.Reset()
                adp.Fill(dsetM, "TrnPurchaseOrder")
                ' Outside Indent mode, the printed department is this grid text rather than the
                ' query result.
                Ldept = gridtxtdepartment.TextBox1.Text
            End If

            Dim ii As Integer
            Ldept1 = ""
            ' Names are joined with commas and Mid drops the trailing comma, so "Stores," then
            ' "Civil," become "Stores,Civil". With no rows, Ldept1 stays empty and Mid is never
            ' reached.
            If dsetM.Tables(0).Rows.Count = 0 Then
            Else
                For ii = 0 To dsetM.Tables(0).Rows.Count - 1
                    Ldept1 = Ldept1 + dsetM.Tables(0).Rows(ii).ItemArray(0) + ","
                Next
                Ldept1 = Mid(Ldept1, 1, Ldept1.Length - 1)
            End If

            Dim j As Integer
            Dim temp As String
            Dim tt As Double
            Dim Lb As String
            Dim LL As Integer

            ' With no item rows, only the message is shown; no file is written and no program is
            ' started.
            If dset.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data Found.")
            Else
                ' temp is a String holding the quotient, and its integer part is cut at the
                ' decimal point. For example, if MaxLine were 50, 30 rows give (30+80)/50 = 2.2,
                ' Lb = "2", and Plines is resized to 80+30+3*5 = 125, five slots per repeated page
                ' header. ReDim discards contents, but nothing has been stored yet.
                temp = (dset.Tables(0).Rows.Count() + Dn) / MaxLine
                If temp > 1 Then
                    Lb = If(InStr(temp, ".") > 0, Mid(temp, 1, InStr(temp, ".") - 1), temp)
                    ReDim Plines(Dn + dset.Tables(0).Rows.Count + (CInt(Lb) + 1) * 5)
                Else
                    ReDim Plines(Dn + dset.Tables(0).Rows.Count)
                End If

                ' i is the next free index in Plines, and each stored line is followed by
                ' advancing i and Pline together.
                Plines(i) = ""
                i = i + 1
                Pline = Pline + 1
                ' The company name's length picks the layout. Up to 40 characters are centred in
                ' 40; up to 48 are centred in 48 between dchr.C96 and dchr.C80; longer names are
                ' centred in 80. For example, a 45-character name takes the middle branch.
                If dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 40 Then
                    Plines(i) = dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 40), 40) & dchr.BBoff
                ElseIf dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 48 Then
                    Plines(i) = dchr.C96 & dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 48), 48) & dchr.BBoff & dchr.C80
                Else
                    Plines(i) = dchr.Bon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 80), 80) & dchr.Boff
                End If
                i = i + 1
                ' Pline advances twice for each of the two address lines while i advances once, so
                ' the page counter runs ahead of the array index here.
                Pline = Pline + 1
                Pline = Pline + 1
                Plines(i) = dchr.C96 & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(1), 96), 96)
                i = i + 1
                Pline = Pline + 1
                Pline = Pline + 1
                Plines(i) = dchr.C96 & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(2), 96), 96)
                i = i + 1
                Pline = Pline + 1
                ' The "Tin No." label prints GstNo, and the "Date" after it prints GstDt.
                Plines(i) = "E mail :  " & ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(6), 40) & "Tin No. : " & dsCname.Tables(0).Rows(0).ItemArray(9).ToString.Trim & Space(2) & "Date : " & ks002Lib.TxtR(dsCname.Tables(0).Rows(0).ItemArray(10), 10)

                i = i + 1
                Pline = Pline + 1
                Plines(i) = ""
                i = i + 1
                Pline = Pline + 1
                ' Raw escape sequences (Chr(27) plus letters) are embedded in the text and go
                ' unchanged into the output file.
                Plines(i) = "                               " & Chr(27) & "-1" & Chr(27) & "EPurchase Order" & Chr(27) & "F" & Chr(27) & "-0"
                i = i + 1
                Pline = Pline + 1
                Plines(i) = "To,                                     "
                i = i + 1
                Pline = Pline + 1
                ' Supplier details fill a 40-wide left column. The right side carries the PO
                ' number as Series-CdPoNo, then the date as dd/MM/yyyy and the reference number on
                ' the next two lines.
                Plines(i) = ks002Lib.TxtL(ds.Tables(0).Rows(0).ItemArray(14).ToString, 40) & "                         P.O. No. : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString
                i = i + 1
                Pline = Pline + 1
                Plines(i) = ks002Lib.TxtL(ds.Tables(0).Rows(0).ItemArray(15).ToString, 40) & "                         Date     : " & Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")

                i = i + 1
                Pline = Pline + 1
                Plines(i) = ks002Lib.TxtL(ds.Tables(0).Rows(0).ItemArray(16).ToString, 40) & "                         Ref. No. : " & ds.Tables(0).Rows(0).ItemArray(3).ToString


                i = i + 1
                Pline = Pline + 1
                Plines(i) = ""
                i = i + 1
                Pline = Pline + 1
                Plines(i) = "Mobile No.:" & ks002Lib.TxtL(ds.Tables(0).Rows(0).ItemArray(17).ToString, 10) & "              And subsequent discussion held with you."

                i = i + 1
                Pline = Pline + 1

                Plines(i) = "-----------------------------------------------------------------------------------------------"
                i = i + 1
                Pline = Pline + 1
                ' Indent orders show the comma-joined query names; other orders show the grid text
                ' taken earlier.
                If cmbpotype.Text = "Indent" Then
                    Plines(i) = "Department  : " & Ldept1 & ""
                    i = i + 1
                    Pline = Pline + 1
                Else
                    Plines(i) = "Department  : " & Ldept & ""
                    i = i + 1
                    Pline = Pline + 1
                End If
                Plines(i) = "-----------------------------------------------------------------------------------------------"
                i = i + 1
                Pline = Pline + 1

                Plines(i) = Chr(15) & "With reference to your mentioned offer, we are pleased to issue this P.O. for the supply of items mentioned here below." & Chr(18)

                i = i + 1
                Pline = Pline + 1
                Plines(i) = "-----------------------------------------------------------------------------------------------"
                i = i + 1
                Pline = Pline + 1
                Plines(i) = "Sr  Item                                            P.Unit  P.Qty       Rate    Dis      Amount"

                i = i + 1
                Pline = Pline + 1
                Plines(i) = "-----------------------------------------------------------------------------------------------"
                i = i + 1
                Pline = Pline + 1
                tt = 0
                ' Writes one line per item and adds each amount to tt for the total.
                For j = 0 To dset.Tables(0).Rows.Count - 1

                    ' Page break: once Pline reaches 41, this item uses a different layout, with a
                    ' 30-wide name plus the unitdis and Unitqty columns. It ends with Chr(12), the
                    ' ASCII form feed. Pline restarts at 0, and the print time, PO number and
                    ' column headings are repeated in the five lines allowed for when sizing.
                    If Pline >= 41 Then
                        Plines(i) = ks002Lib.TxtL(j + 1, 3) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(j).ItemArray(0), 30) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(j).ItemArray(6).ToString, 4) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(j).ItemArray(7).ToString, 9) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(j).ItemArray(1).ToString, 7) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(j).ItemArray(2).ToString, 7) & " " & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(j).ItemArray(3).ToString, "0.00"), 10) & " " & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(j).ItemArray(4).ToString, "0.00"), 6) & "  " & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(j).ItemArray(5).ToString, "0.00"), 10) & Chr(12)
                        i = i + 1
                        Pline = 0
                        Plines(i) = ks002Lib.TxtR("Print-Out Date Time : " & ServerDateTime.ToString, 30)
                        i = i + 1
                        Pline = Pline + 1
                        Plines(i) = "P.O. No. : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString & "  Date : " & Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
                        i = i + 1
                        Pline = Pline + 1
                        Plines(i) = "-----------------------------------------------------------------------------------------------"
                        i = i + 1
                        Pline = Pline + 1
                        Plines(i) = "Sr  Item                                            P.Unit  P.Qty       Rate    Dis      Amount"

                        i = i + 1
                        Pline = Pline + 1
                        Plines(i) = "-----------------------------------------------------------------------------------------------"
                        i = i + 1
                        Pline = Pline + 1
                    Else
                        ' Normal layout: 45-wide name, no unitdis or Unitqty columns, and rate,
                        ' discount and amount formatted "0.00".
                        Plines(i) = ks002Lib.TxtL(j + 1, 3) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(j).ItemArray(0).ToString, 45) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(j).ItemArray(1).ToString, 7) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(j).ItemArray(2).ToString, 7) & " " & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(j).ItemArray(3).ToString, "0.00"), 10) & " " & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(j).ItemArray(4).ToString, "0.00"), 6) & "  " & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(j).ItemArray(5).ToString, "0.00"), 10)
                        i = i + 1
                        Pline = Pline + 1
                    End If

                    ' CDbl converts the raw amount; a null amount raises an error that the Catch
                    ' block shows, and no file is written.
                    tt = tt + CDbl(dset.Tables(0).Rows(j).ItemArray(5))
                Next


                ' Blank lines push the totals and terms to a fixed position. The For bounds are
                ' read once, so raising Pline inside doesn't shorten the loop. For example, Pline
                ' 30 gives LL from 30 to 44: 15 blank lines, ending at 45.
                If Pline < 44 Then

                    For LL = Pline To 44
                        Plines(i) = ""
                        i = i + 1
                        Pline = Pline + 1
                    Next

                End If

                Plines(i) = "-----------------------------------------------------------------------------------------------"

                i = i + 1
                Pline = Pline + 1


                ' The total is the sum of all printed amounts, formatted "0.00" and right-aligned
                ' in 75 characters.
                Plines(i) = "Total Amount Rs. " & ks002Lib.TxtR(VB6.Format(tt.ToString, "0.00"), 75)
                i = i + 1
                Pline = Pline + 1
                Plines(i) = "-----------------------------------------------------------------------------------------------"
                i = i + 1
                Pline = Pline + 1


                ' Terms T1 to T5 fill the left column and T6 to T10 the right, each 65 wide.
                ' dchr.Con opens this block and is paired with dchr.Coff at the end of term (4)
                ' below.
                Plines(i) = dchr.Con & ks002Lib.TxtL("(1) Delivery Terms : " & ds.Tables(0).Rows(0).ItemArray(4).ToString, 65) & ks002Lib.TxtL("  (6) Payment Terms : " & ds.Tables(0).Rows(0).ItemArray(9).ToString, 65)
                i = i + 1
                Pline = Pline + 1

                Plines(i) = ks002Lib.TxtL("(2) P & F : " & ds.Tables(0).Rows(0).ItemArray(5).ToString, 65) & ks002Lib.TxtL("  (7) Insurance : " & ds.Tables(0).Rows(0).ItemArray(10).ToString, 65)


                i = i + 1
                Pline = Pline + 1
                Plines(i) = ks002Lib.TxtL("(3) Excise Duty : " & ds.Tables(0).Rows(0).ItemArray(6).ToString, 65) & ks002Lib.TxtL("  (8) Despatch Instruction : " & ds.Tables(0).Rows(0).ItemArray(11).ToString, 65)
                i = i + 1
                Pline = Pline + 1
                Plines(i) = ks002Lib.TxtL("(4) CST/VAT : " & ds.Tables(0).Rows(0).ItemArray(7).ToString, 65) & ks002Lib.TxtL("  (9) The Above Prices are : " & ds.Tables(0).Rows(0).ItemArray(12).ToString, 65)
                i = i + 1
                Pline = Pline + 1
                Plines(i) = ks002Lib.TxtL("(5) Fright :  " & ds.Tables(0).Rows(0).ItemArray(8).ToString, 65) & ks002Lib.TxtL("  (10) Other : " & ds.Tables(0).Rows(0).ItemArray(13).ToString, 45)
                i = i + 1
                Pline = Pline + 1

                Plines(i) = ""
                i = i + 1
                Pline = Pline + 1
                Plines(i) = "* Specific Instractions : Exc. Gate Pass To Be Provided."

                i = i + 1
                Pline = Pline + 1

                Plines(i) = Chr(27) & "ETerms & Condition" & Chr(27) & "F"
                i = i + 1
                Pline = Pline + 1

                Plines(i) = "(1) Unless specified otherwise mentioned above includes Packing, Insurance, Freight, Sales Tax, Excise Duty, Erraction & Commissioning charge etc."
                i = i + 1
                Pline = Pline + 1
                Plines(i) = "(2) Transporter Copy of invoice is required for excisable goods. "
                i = i + 1
                Pline = Pline + 1
                Plines(i) = "(3) Materials supplied should be guaranteed for minimum 12 Months and shall be subject to approval at our works. "
                i = i + 1
                Pline = Pline + 1
                Plines(i) = "(4) Without sales tax registration 10% shall be deducted from bill value." & dchr.Coff
                i = i + 1
                Pline = Pline + 1
                Plines(i) = ""
                i = i + 1
                Pline = Pline + 1
                Plines(i) = ""
                i = i + 1
                Pline = Pline + 1
                Plines(i) = ks002Lib.TxtL("Prepared By ", 26) & Space(10) & ks002Lib.TxtL("Approved By ", 26) & Space(10) & ks002Lib.TxtL("Authorised Signatory ", 20)

                i = i + 1
                Pline = Pline + 1
                Plines(i) = "-----------------------------------------------------------------------------------------------"
                i = i + 1
                Pline = Pline + 1
                Plines(i) = "Print-Out Date Time : " & ks002Lib.TxtL(ServerDateTime, 30) & Chr(12)
                ' Pline is a shared field, so it is reset rather than left at the last page
                ' position.
                i = 0
                Pline = 0
                ' Both branches end with the file holding Plines; array slots after the last
                ' written line go out as empty lines. If C:\Temp1 doesn't exist, the write throws
                ' and the Catch block shows the error.
                If System.IO.File.Exists("C:\Temp1\PO.txt") = True Then
                    System.IO.File.WriteAllLines("C:\Temp1\PO.txt", Plines)
                Else
                    Dim FILE_NAME As String = "C:\Temp1\PO.txt"
                    Dim objWriter As New System.IO.StreamWriter(FILE_NAME)
                    objWriter.Close()
                    System.IO.File.WriteAllLines("C:\Temp1\PO.txt", Plines)
                End If


                ' The file path and ",,,0" go as one argument string, and Process.Start returns
                ' without waiting for the program to finish.
                System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\PO.txt,,,0")

            End If
        Catch ex As Exception
            ' Any failure, including indexing Rows(0) when the company or header query returned
            ' nothing, shows the full exception text.
            MsgBox(ex.ToString)
        Finally
            ' Finally also runs on the early exit for an unapproved order, so cn is left closed on
            ' every path.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Sub
End Class
End Namespace
