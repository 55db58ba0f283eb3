' Builds a fixed-width text printout of one purchase order and hands it to an outside print
' program. OnlyText first checks the order's approval status, then loads the party header and the
' nonzero item lines into the dataset ds5. It writes them into an oversized string array, tracking
' position with its own index i and with PLine, which is declared outside this method. A page
' break comes once about 17 detail lines are on a page; each break prints a carried total, a form
' feed, a page label and a repeated header. The array is then trimmed at an End Report marker,
' written to C:\Temp1\PO.txt and passed to C:\Temp1\dpnt.exe.
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form
    Sub OnlyText()
        PLine = 0
        Dim Msg As String
        Dim chk As Object = "P"
        Dim prints() As String
        Dim i As Integer = 0
        Dim PageSz As Integer = 55
        ReDim prints(PageSz)
        ' Reset drops every table from an earlier print, so the name lookups of Tbl01 and PoDtl
        ' below see only this order's data.
        ds5.Reset()
        ' The entry number and branch are put into the SQL text with single quotes doubled, so a
        ' quote in either stays inside the string literal.
        Msg = "SELECT TrnPurchaseOrder.ApproveStatus FROM dbo.TrnPurchaseOrder INNER JOIN " & _
                   "dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed " & _
                   "WHERE dbo.TrnPurchaseOrder.EntNo='" & Replace(txtpocode.Text, "'", "''") & "' and IsEditDel = 'C' AND Branchno = '" & Replace(branchno, "'", "''") & "'"
        chk = CmdExeScalar(Msg, "")
        ' The approval gate applies only when IsPrintPO is False; when it is True, an order with
        ' any status is printed.
        If IsPrintPO = False Then
            If chk = "A" Then
            Else
                MsgBox("PO Not Approved , So, You Can't Print PO ! ! !")
                Exit Sub
            End If
        End If
        Msg = "SELECT dbo.MstLedger.LedNmE, dbo.MstLedger.Address1, " & _
                   " dbo.MstLedger.Address2, City, District, Mobile, panno, Series +'-'+ ltrim(str(CdPoNo)) as PoNo, PODate, RefNo, T1, T2, " & _
                   "T3, T4, T5, T6, T7, T8, T9, T10 FROM dbo.TrnPurchaseOrder INNER JOIN dbo.MstLedger ON " & _
                   "dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed WHERE dbo.TrnPurchaseOrder.EntNo='" & Replace(txtpocode.Text, "'", "''") & "' and IsEditDel = 'C' AND Branchno = '" & Replace(branchno, "'", "''") & "'"
        fillds(Msg, "Tbl01", "")
        ' Lines with zero quantity are left out, and the unit name comes from MstGen rows whose
        ' MstName is UNIT.
        Msg = "SELECT dbo.MstItm.ItemNmE,  dbo.MstGen.Name as Unit, dbo.TrnPOL.POQty, dbo.TrnPOL.Rate, dbo.TrnPOL.Disc, " & _
              "dbo.TrnPOL.Amt,dbo.TrnPOL.unit AS unitdis,dbo.TrnPOL.Unitqty,TrnPOL.Descript FROM dbo.TrnPurchaseOrder INNER JOIN " & _
                   "dbo.TrnPOL ON dbo.TrnPurchaseOrder.EntNo = dbo.TrnPOL.EntNo INNER JOIN dbo.MstItm ON dbo.TrnPOL.CdItem =" & _
                   " dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID " & _
                   "WHERE (dbo.TrnPurchaseOrder.IsEditDel = 'C') AND (dbo.MstItm.Data = 'ITM') AND dbo.TrnPurchaseOrder.EntNo='" & Replace(txtpocode.Text, "'", "''") & "' and  dbo.TrnPurchaseOrder.Branchno = '" & Replace(branchno, "'", "''") & "' AND dbo.MstGen.MstName = 'UNIT' AND (TrnPOL.POQty <> 0)"
        fillds(Msg, "PoDtl", "")
        Dim StrInWord As String : Dim Amt As Double
        If ds5.Tables("podtl").Rows.Count = 0 Then
            MsgBox("No Data Found.")
        Else

            ' Both branches below size prints to 56 slots per detail row plus 56 more. For
            ' example, 3 rows give an upper bound of 56 × 4 = 224. This is far more than is
            ' written, and the unused tail is cut off after the End Report marker.
            Dim lpage As String = ds5.Tables(0).Rows.Count + PageSz
            lpage = lpage / 55
            If lpage > 1 Then

                Dim fmstring As String = lpage
                Dim Startw As Integer = 1
                Dim Endw As Integer = InStr(".", lpage)
                Dim TestString As String = Mid(fmstring, Startw, Endw.ToString.Length)
                ReDim prints((PageSz + 1) * (ds5.Tables("podtl").Rows.Count + 1))
            Else
                ReDim prints((PageSz + 1) * (ds5.Tables("podtl").Rows.Count + 1))
            End If
            ' The header starts at index 8. Slots 0 to 7 are never filled except slot 7, and
            ' File.WriteAllLines writes the unfilled Nothing entries as empty lines, which gives
            ' the top margin.
            i = 8 : PLine = 8
            prints(i) = dchr.C96 & ks002Lib.TxtL(ds5.Tables("tbl01").Rows(0).Item("lednme"), 30) : i += 1 : PLine += 1
            prints(i) = ks002Lib.TxtL(ds5.Tables("tbl01").Rows(0).Item("address1"), 40) & "                                    " + ds5.Tables("tbl01").Rows(0).Item("PoNo") : i += 1 : PLine += 1
            prints(i) = ks002Lib.TxtL(ds5.Tables("tbl01").Rows(0).Item("address2"), 40) & "                                    " + ds5.Tables("tbl01").Rows(0).Item("podate") : i += 1 : PLine += 1
            prints(i) = ks002Lib.TxtL("City :" + ds5.Tables("tbl01").Rows(0).Item("city"), 20) & "Distric :" + ds5.Tables("tbl01").Rows(0).Item("District") : i += 1 : PLine += 1
            prints(i) = ks002Lib.TxtL("Mobile No.:" + ds5.Tables("tbl01").Rows(0).Item("mobile"), 30) & "                                    " + ds5.Tables("tbl01").Rows(0).Item("refno") : i += 1 : PLine += 1
            i += 1 : PLine += 1
            i += 1 : PLine += 1
            prints(i) = ks002Lib.TxtL(".       " + ds5.Tables("tbl01").Rows(0).Item("panno"), 8 + ds5.Tables("tbl01").Rows(0).ItemArray(5).ToString.Length) : i += 1 : PLine += 1
            i += 1 : PLine += 1
            i += 1 : PLine += 1
            i += 1 : PLine += 1
            ' p counts detail and description lines on the current page, Prow is the page number,
            ' and pb marks that a page break must be printed before the current row.
            Dim pb As Boolean = False
            Dim iRow As Integer = 18
            Dim p As Object = 0
            Dim Prow As Object = 1
            Amt = 0
            For irw As Integer = 0 To ds5.Tables("podtl").Rows.Count - 1
                ' The test is true once p reaches 17, because p + 2 then exceeds 18. A row with a
                ' description adds two lines, so p may be 17 or 18 when it is checked.
                If iRow < p + 1 Or iRow < p + 2 Then
                    If p = 17 Then
                        i += 1
                    End If
                    pb = True
                    p = p + 1 : PLine = 12
                    ' Only at the first break, "Page : 1" is written back into slot 7 above the
                    ' first header. p briefly holds i so the write position can be restored, and p
                    ' is reset to 0 afterward anyway.
                    If Prow = 1 Then
                        p = i
                        i = 7
                        lpage = "Page : " & Prow.ToString
                        prints(i) = ks002Lib.TxtR(lpage, 93) : i = p
                    End If
                    Prow = Prow + 1
                End If
                If pb = True Then
                    ' Amt here excludes the row that triggered the break, because each row's
                    ' amount is added only after it is printed. The page therefore closes with the
                    ' total carried forward.
                    StrInWord = "In Words (" & ks002Lib.NumToText(Amt) & ")"
                    ' The width simplifies to 64, and 64 + 1 + 28 gives 93 columns, the same width
                    ' as the page label. Chr(12) is a form feed that ends the page. The jumps of 7
                    ' and then 5 leave blank lines above and below the next page's label.
                    prints(i) = ks002Lib.TxtL(".      " + StrInWord, StrInWord.Length + (64 - StrInWord.Length)) + " " + ks002Lib.TxtR(VB6.Format(Amt.ToString, "0.00"), 28) + dchr.Coff + Chr(12) : i += 7 : PLine = 12
                    lpage = "Page : " & Prow.ToString
                    prints(i) = ks002Lib.TxtR(lpage, 93) : i += 5
                    prints(i) = dchr.C96 & ks002Lib.TxtL(ds5.Tables("tbl01").Rows(0).Item("lednme"), 30) : i += 1 : PLine += 1
                    prints(i) = ks002Lib.TxtL(ds5.Tables("tbl01").Rows(0).Item("address1"), 40) & "                                    " + ds5.Tables("tbl01").Rows(0).Item("PoNo") : i += 1 : PLine += 1
                    prints(i) = ks002Lib.TxtL(ds5.Tables("tbl01").Rows(0).Item("address2"), 40) & "                                    " + ds5.Tables("tbl01").Rows(0).Item("podate") : i += 1 : PLine += 1
                    prints(i) = ks002Lib.TxtL("City :" + ds5.Tables("tbl01").Rows(0).Item("city"), 20) & "Distric :" + ds5.Tables("tbl01").Rows(0).Item("District") : i += 1 : PLine += 1
                    prints(i) = ks002Lib.TxtL("Mobile No.:" + ds5.Tables("tbl01").Rows(0).Item("mobile"), 30) & "                                    " + ds5.Tables("tbl01").Rows(0).Item("refno") : i += 1 : PLine += 1
                    i += 1 : PLine += 1
                    i += 1 : PLine += 1
                    prints(i) = ks002Lib.TxtL(".       " + ds5.Tables("tbl01").Rows(0).Item("panno"), 8 + ds5.Tables("tbl01").Rows(0).ItemArray(5).ToString.Length) : i += 1 : PLine += 1
                    i += 1 : PLine += 1
                    i += 1 : PLine += 1
                    i += 1 : PLine += 1
                    p = 0
                    pb = False
                    ' Discounts above 9999 get one decimal so they still fit the 7-column field.
                    ' For example, 12345.67 becomes "12345.7" (7 characters) instead of "12345.67"
                    ' (8 characters).
                    prints(i) = ks002Lib.TxtL(irw + 1, 3) & " " + ks002Lib.TxtL(ds5.Tables("podtl").Rows(irw).Item("ItemNme"), 45) & " " + ks002Lib.TxtR(ds5.Tables("podtl").Rows(irw).Item("unit"), 5) & " " + ks002Lib.TxtR(ds5.Tables("podtl").Rows(irw).Item("poqty"), 7) & " " + ks002Lib.TxtR(VB6.Format(ds5.Tables("podtl").Rows(irw).Item("rate"), "0.00"), 10) & " " + IIf(ds5.Tables("podtl").Rows(irw).Item("disc") > 9999, ks002Lib.TxtR(VB6.Format(ds5.Tables("podtl").Rows(irw).Item("disc"), "0.0"), 7), ks002Lib.TxtR(VB6.Format(ds5.Tables("podtl").Rows(irw).Item("disc"), "0.00"), 7)) + "  " + ks002Lib.TxtR(VB6.Format(ds5.Tables("podtl").Rows(irw).Item("amt"), "0.00"), 11)
                    i += 1 : PLine += 1
                    p += 1
                    If ds5.Tables("podtl").Rows(irw).Item("descript").ToString.Trim.Length > 0 Then
                        ' The width is the description length plus the 5-character prefix, so the
                        ' text is never cut off.
                        prints(i) = ks002Lib.TxtL(".    " + ds5.Tables("podtl").Rows(irw).Item("descript"), ds5.Tables("podtl").Rows(irw).Item("descript").ToString.Length + 5) : i += 1 : PLine += 1
                        p += 1
                    End If
                    Amt = Amt + ds5.Tables("podtl").Rows(irw).Item("amt")
                Else
                    ' A row past the 51-line limit is not printed, but its amount is still added
                    ' to Amt below, so the grand total always covers every row.
                    If PLine < 51 Then
                        prints(i) = ks002Lib.TxtL(irw + 1, 3) & " " + ks002Lib.TxtL(ds5.Tables("podtl").Rows(irw).Item("ItemNme"), 45) & " " + ks002Lib.TxtR(ds5.Tables("podtl").Rows(irw).Item("unit"), 5) & " " + ks002Lib.TxtR(ds5.Tables("podtl").Rows(irw).Item("poqty"), 7) & " " + ks002Lib.TxtR(VB6.Format(ds5.Tables("podtl").Rows(irw).Item("rate"), "0.00"), 10) & " " + IIf(ds5.Tables("podtl").Rows(irw).Item("disc") > 9999, ks002Lib.TxtR(VB6.Format(ds5.Tables("podtl").Rows(irw).Item("disc"), "0.0"), 7), ks002Lib.TxtR(VB6.Format(ds5.Tables("podtl").Rows(irw).Item("disc"), "0.00"), 7)) + "  " + ks002Lib.TxtR(VB6.Format(ds5.Tables("podtl").Rows(irw).Item("amt"), "0.00"), 11)
                        i += 1 : PLine += 1
                        p += 1
                        If ds5.Tables("podtl").Rows(irw).Item("descript").ToString.Trim.Length > 0 Then
                            prints(i) = ks002Lib.TxtL(".    " + ds5.Tables("podtl").Rows(irw).Item("descript"), ds5.Tables("podtl").Rows(irw).Item("descript").ToString.Length + 5) : i += 1 : PLine += 1
                            p += 1
                        End If
                    End If
                    Amt = Amt + ds5.Tables("podtl").Rows(irw).Item("amt")
                End If
            Next irw
            If PLine < 45 Then
                ' The loop bounds are fixed on entry, so PLine 30 adds 16 empty lines and ends at
                ' 46.
                For iLine As Integer = PLine To 45
                    prints(i) = "" : i += 1 : PLine += 1
                Next
            End If
            StrInWord = "In Words (" & ks002Lib.NumToText(Amt) & ")"
            ' The total line takes 77 + 1 + 15 = 93 columns, the same width as the carried-total
            ' line.
            prints(i) = ks002Lib.TxtL(".      " + StrInWord, StrInWord.Length + (77 - StrInWord.Length)) + " " + ks002Lib.TxtR(VB6.Format(Amt.ToString, "0.00"), 15) : i += 1 : PLine += 1
            i += 1 : PLine += 1
            ' Terms T1 to T5 fill a 68-column left column, and T6 to T10 follow each of them on
            ' the same line.
            prints(i) = ks002Lib.TxtL(".      " + ds5.Tables("tbl01").Rows(0).Item("t1"), 68) + "" + ds5.Tables("tbl01").Rows(0).Item("t6") : i += 1 : PLine += 1
            prints(i) = ks002Lib.TxtL(".      " + ds5.Tables("tbl01").Rows(0).Item("t2"), 68) + "" + ds5.Tables("tbl01").Rows(0).Item("t7") : i += 1 : PLine += 1
            prints(i) = ks002Lib.TxtL(".      " + ds5.Tables("tbl01").Rows(0).Item("t3"), 68) + "" + ds5.Tables("tbl01").Rows(0).Item("t8") : i += 1 : PLine += 1
            prints(i) = ks002Lib.TxtL(".      " + ds5.Tables("tbl01").Rows(0).Item("t4"), 68) + "" + ds5.Tables("tbl01").Rows(0).Item("t9") : i += 1 : PLine += 1
            prints(i) = ks002Lib.TxtL(".      " + ds5.Tables("tbl01").Rows(0).Item("t5"), 68) + "" + ds5.Tables("tbl01").Rows(0).Item("t10") + Chr(12) : i += 1
            ' This marker exists only so the backward scan below can find the last real line.
            prints(i) = "End Report"
            i = 0 : PLine = 0
            i = UBound(prints)
            ' The scan runs from the end of the array, leaves i one slot before the marker, and
            ' ReDim Preserve then drops the marker and all unused slots after it.
            While i >= 0
                If prints(i) = "End Report" Then
                    i = i - 1
                    Exit While
                End If
                i = i - 1
            End While
            ReDim Preserve prints(i)
            ' Both branches end in WriteAllLines, which replaces the file's contents. Either path
            ' needs the C:\Temp1 folder to exist already.
            If File.Exists("C:\Temp1\PO.txt") Then
                File.WriteAllLines("C:\Temp1\PO.txt", prints)
            Else
                Dim sw As StreamWriter = New StreamWriter("C:\Temp1\PO.txt")
                sw.Close()
                File.WriteAllLines("C:\Temp1\PO.txt", prints)
            End If
            ' The file path is passed to the program with the fixed suffix ",,,0" appended to the
            ' same argument.
            System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\PO.txt,,,0")
        End If
    End Sub
End Class
End Namespace
