' Builds a printable HTML purchase order from SQL Server data and writes it into the shared writer
' f1. Printhtml1 first checks the order's approval status. It then fills four datasets that all
' use the same entry number and branchno: the company header (dsCname), the order header (ds), the
' item lines (dset) and the departments (dsetM). The page is written top to bottom: styles,
' company and supplier header, the item table with at most one page break, blank padding, the
' total, the terms and the signature footer. The shared connection cn is opened and closed inside
' the method, and the Finally closes it again if a fill or a write fails.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form
#Region "Printing html single and multiple line method"

    ''' <summary>
    ''' Writes the whole purchase order for one entry number to f1 as HTML, but never opens or
    ''' closes f1; the caller owns that writer. Only confirmed rows (IsEditDel = 'C') of the current
    ''' branch are read. Any exception is shown in a message box, and whatever was already written
    ''' to f1 stays there.
    ''' </summary>
    Public Sub Printhtml1(ByVal pocode As Integer)
        ' Any error raised below, including SQL failures and reads of rows that do not exist, ends
        ' in the single Catch at the bottom, so the method reports errors itself and does not
        ' throw to its caller.
        Try
            Dim i As Integer
            Dim Page As Integer = 0
            ' Pline counts printed lines on the current page and drives the page break and the
            ' blank padding below, so it must start at zero for every order.
            Pline = 0
            ' Only the sizing of myArr reads maxLines. The page-break and padding tests below use
            ' the fixed numbers 41 and 44 instead, so changing MaxLine does not move the page
            ' break.
            Dim maxLines As Integer = MaxLine
            ' j numbers the continuation marker and changes only inside the page-break branch.
            Dim j As Integer = 0
            Dim myArr(maxLines) As String
            Dim dpart As String
            Dim t As String
            Dim x As String
            Dim k As Integer
            Dim a As Double
            Dim [rem] As String
            Dim q As String
            ' cmd3 is declared As Object, so its Parameters and ExecuteReader calls are resolved
            ' at run time by late binding.
            Dim cmd3 As Object
            ' Approval check: reads ApproveStatus of the confirmed order for this branch before
            ' anything is written.
            cmd3 = New SqlCommand("SELECT TrnPurchaseOrder.ApproveStatus FROM  dbo.TrnPurchaseOrder INNER JOIN dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed WHERE dbo.TrnPurchaseOrder.EntNo='" & pocode.ToString & "' and IsEditDel = 'C' AND Branchno = @Branchno", cn)
            ' A Nothing branchno becomes an empty string, so the parameter always has a value.
            ' Every later query uses the same fallback, so all of them look at the same branch.
            cmd3.Parameters.AddWithValue("@Branchno", If(branchno, ""))
            Dim appr As String
            ' Closing first lets Open succeed whether or not the shared connection was left open
            ' by earlier code.
            cn.Close()
            cn.Open()
            drpo = cmd3.ExecuteReader
            ' Read is called once and its result is not checked. HasRows below decides whether the
            ' value is used, and only the first matching row counts.
            drpo.Read()
            ' With no matching row appr stays "P", so a missing order is treated as not approved.
            appr = "P"
            If drpo.HasRows = True Then
                ' ToUpper makes the later test against "A" ignore case, so a stored lowercase "a"
                ' also counts as approved.
                appr = drpo(0).ToString.ToUpper
            End If
            If cn.State = ConnectionState.Open Then cn.Close()
            drpo.Close()
            ' When IsPrintPO is True the approval status is ignored and any confirmed order
            ' prints.
            If IsPrintPO = False Then
                ' Only the exact status "A" passes. Any other value, including the "P" set above
                ' for a missing row, shows the message and returns before anything is written to
                ' f1.
                If appr = "A" Then
                Else
                    MsgBox("PO Not Approved , So, You Can't Print PO ! ! !")
                    ' Leaving here still runs the Finally, although the connection is already
                    ' closed at this point.
                    Exit Sub
                End If

            End If
            ' The connection was closed after the approval read, so it has to be reopened before
            ' the fills.
            cn.Open()
            ' The header later reads Rows(0) of this table; if no company row matches the branch,
            ' that read throws and the error goes to the Catch.
            adp = New SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2,GstNo,GstDt FROM MstCmp where CmpNo=@Branchno", cn)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", If(branchno, ""))
            ' Reset removes the tables and schema left by a previous print, so Tables(0) below is
            ' always the table just filled. Columns used later by index are 0 CmpNme, 1 Add1, 2
            ' add2, 6 Email, 9 GstNo and 10 GstDt.
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")
            '-------------------------------------------------------------------------------
            'To get TrnPurchaseOrder Master Detail..
            'here '&' must be C (Confirmed record)
            '-------------------------------------------------------------------------------
            adp = New SqlDataAdapter("SELECT Series, CdPoNo, PODate, RefNo, T1, T2, T3, T4, T5, T6, T7, T8, T9, T10,dbo.MstLedger.LedNmE, dbo.MstLedger.Address1, dbo.MstLedger.Address2,dbo.MstLedger.Mobile FROM  dbo.TrnPurchaseOrder INNER JOIN dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed WHERE dbo.TrnPurchaseOrder.EntNo='" & pocode.ToString & "' and IsEditDel = 'C' AND Branchno = @Branchno", cn)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", If(branchno, ""))
            ' Column order matters: 0 Series, 1 CdPoNo, 2 PODate, 3 RefNo, 4 to 13 are T1 to T10,
            ' 14 LedNmE, 15 Address1, 16 Address2, 17 Mobile. The body reads these by index.
            ds.Reset()
            adp.Fill(ds, "TrnPurchaseO")
            '-------------------------------------------------------------------------------
            'To get TrnPOL Detail..
            '-------------------------------------------------------------------------------
            adp = New SqlDataAdapter("SELECT dbo.MstItm.ItemNmE,  dbo.MstGen.Name, dbo.TrnPOL.POQty, dbo.TrnPOL.Rate, dbo.TrnPOL.Disc, dbo.TrnPOL.Amt,dbo.TrnPOL.unit AS unitdis,dbo.TrnPOL.Unitqty FROM  dbo.TrnPurchaseOrder INNER JOIN dbo.TrnPOL ON dbo.TrnPurchaseOrder.EntNo = dbo.TrnPOL.EntNo INNER JOIN dbo.MstItm ON dbo.TrnPOL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID WHERE (dbo.TrnPurchaseOrder.IsEditDel = 'C') AND (dbo.MstItm.Data = 'ITM') AND dbo.TrnPurchaseOrder.EntNo='" & pocode.ToString & "' and  dbo.TrnPurchaseOrder.Branchno = @Branchno AND dbo.MstGen.MstName = 'UNIT'", cn)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", If(branchno, ""))
            ' Item columns by index are 0 ItemNmE, 1 the MstGen unit name, 2 POQty, 3 Rate, 4
            ' Disc, 5 Amt, 6 unitdis and 7 Unitqty. The inner joins drop any line whose item is
            ' not Data 'ITM' or whose purchase unit has no UNIT row in MstGen, so such lines are
            ' neither printed nor totalled.
            dset.Reset()
            adp.Fill(dset, "TrnPurchaseOrder")
            '------------------------------------------------------------------------
            'To get TrnPOL Short detail.. DEPARTMENT
            'If ind request than

            If cmbpotype.Text = "Indent" Then
                ' For indent-based orders, departments come from the indents that each line points
                ' to through indentno and indseries, and only confirmed indents count.
                adp = New SqlDataAdapter("SELECT DISTINCT dbo.MstGen.Name FROM dbo.MstGen INNER JOIN dbo.TrnIndent ON dbo.MstGen.MstID = dbo.TrnIndent.CdDept INNER JOIN dbo.TrnPurchaseOrder INNER JOIN dbo.TrnPOL ON dbo.TrnPurchaseOrder.EntNo = dbo.TrnPOL.EntNo ON dbo.TrnIndent.CdIndNo = dbo.TrnPOL.indentno AND dbo.TrnIndent.Series = dbo.TrnPOL.indseries WHERE (dbo.TrnPurchaseOrder.IsEditDel = 'C') AND dbo.TrnPurchaseOrder.EntNo='" & pocode.ToString & "' AND dbo.TrnPurchaseOrder.Branchno = @Branchno AND dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIndent.IsEditDel = 'C'", cn)
                adp.SelectCommand.Parameters.AddWithValue("@Branchno", If(branchno, ""))
                dsetM.Reset()
                adp.Fill(dsetM, "TrnPurchaseOrder")
            Else
                ' For other orders, departments come straight from each line's DepId. In both
                ' queries DISTINCT lists a department only once, even when several lines share it.
                adp = New SqlDataAdapter("SELECT DISTINCT dbo.MstGen.Name FROM dbo.TrnPOL INNER JOIN dbo.MstGen ON dbo.TrnPOL.DepId = dbo.MstGen.MstID INNER JOIN dbo.TrnPurchaseOrder ON dbo.TrnPOL.EntNo = dbo.TrnPurchaseOrder.EntNo WHERE (dbo.TrnPurchaseOrder.IsEditDel = 'C') AND dbo.TrnPurchaseOrder.EntNo='" & pocode.ToString & "' AND dbo.TrnPurchaseOrder.Branchno = @Branchno AND dbo.MstGen.MstName = 'DEPARTMENT'", cn)
                adp.SelectCommand.Parameters.AddWithValue("@Branchno", If(branchno, ""))
                dsetM.Reset()
                adp.Fill(dsetM, "TrnPurchaseOrder")
                dpart = gridtxtdepartment.TextBox1.Text
            End If


            ' Builds a comma-separated department list. With no rows, t stays empty.
            t = ""
            If dsetM.Tables(0).Rows.Count = 0 Then
            Else
                For i = 0 To dsetM.Tables(0).Rows.Count - 1
                    ' No ORDER BY is given, so the departments appear in whatever order the
                    ' DISTINCT query returns them.
                    t = t + dsetM.Tables(0).Rows(i).ItemArray(0) + ","
                Next
                ' Drops the trailing comma, e.g. "A,B," becomes "A,B".
                t = Mid(t, 1, t.Length - 1)
            End If

            ' Without item lines nothing at all is written to f1.
            If dset.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data Found.")
                Exit Sub
            Else
                ' k holds the number of item lines. The item loop compares it with d + 1 to find
                ' the last row.
                k = dset.Tables(0).Rows.Count
                ' q and rem are Strings, so the sum and the quotient are converted to text, and
                ' the comparison with 1 converts back to a number. Example: 70 rows and MaxLine 60
                ' give q "130" and rem "2.1666…". InStr returns 0, so x is the first character "2",
                ' and myArr is sized 60 + 70 + (2 + 1) * 5 = 145.
                q = dset.Tables(0).Rows.Count + maxLines
                [rem] = q / MaxLine
                If [rem] > 1 Then
                    x = Mid([rem], 1, InStr(".", [rem]).ToString.Length)
                    ReDim myArr(maxLines + dset.Tables(0).Rows.Count + ((CInt(x) + 1) * 5))
                Else
                    ReDim myArr(maxLines + dset.Tables(0).Rows.Count)
                End If
                ' From here on every write goes straight to f1 in document order, so moving a
                ' block of writes moves that block on the printed page.
                f1.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.1//EN"" ""http://www.w3.org/TR/xhtml11/DTD/xhtml11.dtd"">")
                ' Each counted output row adds one to Pline. The company name, address and email
                ' rows below add two each.
                Page = Page + 1 : Pline = Pline + 1
                f1.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"" >")
                Page = Page + 1 : Pline = Pline + 1
                f1.WriteLine("<head>")
                Page = Page + 1 : Pline = Pline + 1
                f1.WriteLine("<title>PO Printing</title>")
                Page = Page + 1 : Pline = Pline + 1
                ' None of the style lines adds to Pline. Only lines followed by an increment count
                ' toward the page-break and padding limits.
                f1.WriteLine("<style type  = 'text/css'>")
                f1.WriteLine("p{ ")
                f1.WriteLine("font-family:Arial;")
                f1.WriteLine("font-size:7pt;")
                f1.WriteLine("margin-top: 1;")
                f1.WriteLine("margin-bottom:1;")
                f1.WriteLine("}")
                f1.WriteLine("h3{")
                f1.WriteLine("font-family:Arial;")
                f1.WriteLine("font-size:8pt;")
                f1.WriteLine("Font-weight : bold;")
                f1.WriteLine("}")
                f1.WriteLine("h4{")
                f1.WriteLine("font-family:Arial;")
                f1.WriteLine("font-size:10pt;")
                f1.WriteLine("}")
                f1.WriteLine("</style>")
                f1.WriteLine("<style type  = 'text/css'>")
                f1.WriteLine(".lbl{ ")
                f1.WriteLine("font-family:Arial;")
                f1.WriteLine("font-size:7pt;")
                f1.WriteLine("color :Blue ;")
                f1.WriteLine("}")
                f1.WriteLine("</style>")
                f1.WriteLine("<style type  = 'text/css'>")
                f1.WriteLine(".tm{ ")
                f1.WriteLine("font-family:Arial;")
                f1.WriteLine("font-size:7pt;")
                f1.WriteLine("}")
                f1.WriteLine("</style>")
                f1.WriteLine("<style type  = 'text/css'>")
                f1.WriteLine(".digit{ ")
                f1.WriteLine("font-family:Arial;")
                f1.WriteLine("font-size:7pt;")
                f1.WriteLine("color :Blue ;")
                f1.WriteLine("}")

                ' .lblHead is the 10pt class used by many header and terms cells below, so
                ' changing it resizes much of the page.
                f1.WriteLine(" .lblHead{")
                f1.WriteLine(" font-family:Arial;")
                f1.WriteLine(" font-size:10pt; ")
                f1.WriteLine(" }")
                f1.WriteLine("</style>")
                f1.WriteLine("<style type  = 'text/css'>")
                f1.WriteLine(".Header{ ")
                f1.WriteLine("font-family:Arial;")
                f1.WriteLine("font-size:10pt;")
                f1.WriteLine("}")
                f1.WriteLine("</style>")
                f1.WriteLine("</head>")
                Page = Page + 1 : Pline = Pline + 1
                f1.WriteLine("<body style=""font-variant: normal"">")
                Page = Page + 1 : Pline = Pline + 1
                '-------------------------------------------------------------------------------------------
                f1.WriteLine("<table style=""width: 635px"">")
                Page = Page + 1 : Pline = Pline + 1
                ' Only Rows(0) of the company table is read, so a second company row for the same
                ' branch is ignored.
                f1.WriteLine("<tr><td colspan ='2' class =""lblHead"" align=""center"" ><b>" & dsCname.Tables(0).Rows(0).ItemArray(0) & "</b></td></tr>")
                Page = Page + 1 : Pline = Pline + 1
                Pline = Pline + 1
                f1.WriteLine("<tr><td colspan ='2' class =""lblHead""  align =""center"" >" & dsCname.Tables(0).Rows(0).ItemArray(1) & "</td></tr>")
                Page = Page + 1 : Pline = Pline + 1
                Pline = Pline + 1
                f1.WriteLine("<tr><td colspan ='2' class =""lblHead"" align =""center"" >" & dsCname.Tables(0).Rows(0).ItemArray(2) & "</td></tr>")
                Page = Page + 1 : Pline = Pline + 1
                Pline = Pline + 1
                ' ItemArray 6, 9 and 10 are Email, GstNo and GstDt, printed under the labels E
                ' Mail, Tin No and Date.
                f1.WriteLine(" <tr> <td class =""lblHead"" style=""width: 250px"" align=""Left""><b>E Mail  : </b>" & dsCname.Tables(0).Rows(0).ItemArray(6) & "</td><td class ='lblHead' style='width: 385px' align='Right'><b>Tin No :</b> " & dsCname.Tables(0).Rows(0).ItemArray(9) & "<b>&nbsp;&nbsp;Date :</b> " & dsCname.Tables(0).Rows(0).ItemArray(10) & "</td> </tr>")
                Page = Page + 1 : Pline = Pline + 1
                f1.WriteLine("<tr><td colspan ='2' class =""lblHead"" align =""center""  style=""height: 17px""><u><b>Purchase Order</b></u></td></tr>")
                f1.WriteLine("</table>")
                Page = Page + 1 : Pline = Pline + 1
                f1.WriteLine("<table style=""width: 635px; border-bottom: black thin Solid;"">")
                Page = Page + 1 : Pline = Pline + 1
                f1.WriteLine("<tr><td align=""left"" class =""lblHead"" colspan =""2""   style="" width: 267px"">To,</td></tr>")
                Page = Page + 1 : Pline = Pline + 1
                ' Supplier name and address come from MstLedger columns 14 to 16. The PO number
                ' joins Series and CdPoNo with a hyphen; for example, series "A" and number 12
                ' print as "A-12".
                f1.WriteLine("<tr><td align=""left"" class =""lblHead""  style="" width: 435px; height: 16px"">" + ds.Tables(0).Rows(0).ItemArray(14).ToString + "</td><td align =""left"" class =""lblHead""  style="" height: 16px; width: 200px;"">PO No    : -  " + ds.Tables(0).Rows(0).ItemArray(0).ToString + "-" + ds.Tables(0).Rows(0).ItemArray(1).ToString + "</td></tr>")
                Page = Page + 1 : Pline = Pline + 1
                ' PODate is joined with &, so it is turned into text with the current culture's
                ' date format.
                f1.WriteLine("<tr><td align=""left"" class =""lblHead""  style="" width: 435px; height: 16px;"">" + ds.Tables(0).Rows(0).ItemArray(15).ToString + "</td><td align=""left"" class =""lblHead""  style="" width: 200px; height: 16px; "">Date   : - " & ds.Tables(0).Rows(0).ItemArray(2) & "</td></tr>")
                Page = Page + 1 : Pline = Pline + 1
                f1.WriteLine("<tr><td align=""left"" class =""lblHead""  style="" height: 16px; width: 435px;"">" + ds.Tables(0).Rows(0).ItemArray(16).ToString + "</td><td align=""left"" class =""lblHead""  style="" width: 200px; height: 16px; "">Ref NO: - " + ds.Tables(0).Rows(0).ItemArray(3).ToString + "</td></tr>")
                Page = Page + 1 : Pline = Pline + 1
                f1.WriteLine("<tr><td align=""left"" class =""lblHead""  colspan=""2"">Mobile No: - " + ds.Tables(0).Rows(0).ItemArray(17).ToString + " &nbsp;&nbsp;And subsequent discussion held with you.</td></tr>")
                Page = Page + 1 : Pline = Pline + 1
                ' Both branches write the same department row.
                If cmbpotype.Text = "Indent" Then
                    f1.WriteLine("<tr><td class =""lblHead"" colspan =""2""  >Department : " + t + "</td></tr>")
                    Page = Page + 1 : Pline = Pline + 1
                Else
                    f1.WriteLine("<tr><td class =""lblHead"" colspan =""2""  >Department : " + t + "</td></tr>")
                    Page = Page + 1 : Pline = Pline + 1
                End If
                f1.WriteLine("<tr><td class =""tm"" colspan =""2""  style=""width :635; height: 16px;"">With reference to your mentioned offer, we are pleased to issue this P.O. for the supply of items mentioned here below.</td></tr>")
                Page = Page + 1 : Pline = Pline + 1
                f1.WriteLine("</table>")
                Page = Page + 1 : Pline = Pline + 1
                f1.WriteLine("<table style=""width: 635px;"">")
                Page = Page + 1 : Pline = Pline + 1
                f1.WriteLine("<tr>")
                ' The heading declares nine columns. Item rows, and the heading repeated in the
                ' page-break branch, must keep the same count and widths.
                f1.WriteLine("<td align=""left"" style=""width: 15px; border-bottom: black thin Solid""><h3>#</h3></td>")
                f1.WriteLine("<td align=""left"" style=""width: 400px; border-bottom: black thin Solid""><h3>Item Name</h3></td>")
                f1.WriteLine("<td align=""left"" style=""width: 60px; border-bottom: black thin Solid""><h3>Unit</h3></td>")
                f1.WriteLine("<td align=""right"" style=""width: 84px; border-bottom: black thin Solid""><h3>UnitQty</h3></td>")
                f1.WriteLine("<td align=""left"" style=""width: 100px; border-bottom: black thin Solid""><h3>&nbsp;P.Unit</h3></td>")
                f1.WriteLine("<td align=""right"" style=""width: 65px; border-bottom: black thin Solid""><h3>Qty</h3></td>")
                f1.WriteLine("<td align=""right"" style=""width: 100px; border-bottom: black thin Solid""><h3>Rate</h3></td>")
                f1.WriteLine("<td align=""right"" style=""width: 100px; border-bottom: black thin Solid""><h3>Dis</h3></td>")
                f1.WriteLine("<td align=""right"" style=""width: 100px; border-bottom: black thin Solid""><h3>Amount</h3></td>")
                f1.WriteLine("</tr>")
                Page = Page + 1 : Pline = Pline + 1
                a = 0
                ' a sums the Amt column (index 5) of every line. That sum is the printed total,
                ' not a value read from the order header.
                For d = 0 To dset.Tables(0).Rows.Count - 1
                    ' A page break is taken only for the last item row, and only once Pline has
                    ' reached 41. All earlier rows stay on the current page.
                    If k = d + 1 And Pline >= 41 Then ' 41
                        ' Pline is 26 when the loop starts and each row adds one, so the last row
                        ' sees 25 + k. A break therefore happens only for 16 or more items. For
                        ' example, 16 items reach 41 exactly at the last row, which then prints on
                        ' the new page.
                        Page = Page + 1 : Pline = Pline + 1
                        f1.WriteLine("</table>")
                        ' The runs of non-breaking spaces push the continuation marker toward the
                        ' right of the page.
                        f1.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                        f1.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                        ' Str puts a leading space before a non-negative number, and j starts at
                        ' 0, so the first break shows " 0 Contd...".
                        f1.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;" + Str(j) + " Contd...")
                        ' page-break-after makes the browser start a new printed page after this
                        ' paragraph.
                        f1.WriteLine("<p style = page-break-after:always></p>")
                        Page = Page + 1 : Pline = Pline + 1
                        ' j is incremented only here, after the marker has been printed.
                        j = j + 1
                        ' The new page starts counting at 7. The lines written after this then add
                        ' to that count.
                        Page = Page + 1 : Pline = 7
                        f1.WriteLine("<table style=""width: 635px; border-bottom: black thin Solid;"">")
                        Page = Page + 1 : Pline = Pline + 1
                        ' Continuation pages repeat only the PO number and date, then the column
                        ' headings.
                        f1.WriteLine("<tr><td align =""left"" class =""lblHead""  style="" height: 16px; width: 435px;"">PO No    : -  " + ds.Tables(0).Rows(0).ItemArray(0).ToString + "-" + ds.Tables(0).Rows(0).ItemArray(1).ToString + "</td><td align=""left"" class =""lblHead""  style="" width: 200px; height: 16px; "">Date   : - " & ds.Tables(0).Rows(0).ItemArray(2) & "</td></tr>")
                        Page = Page + 1 : Pline = Pline + 1
                        f1.WriteLine("</table>")
                        Page = Page + 1 : Pline = Pline + 1
                        f1.WriteLine("<table style=""width: 635px;"">")
                        Page = Page + 1 : Pline = Pline + 1
                        f1.WriteLine("<tr>")
                        f1.WriteLine("<td align=""left"" style=""width: 15px; border-bottom: black thin Solid""><h3>#</h3></td>")
                        f1.WriteLine("<td align=""left"" style=""width: 400px; border-bottom: black thin Solid""><h3>Item Name</h3></td>")
                        f1.WriteLine("<td align=""left"" style=""width: 60px; border-bottom: black thin Solid""><h3>Unit</h3></td>")
                        f1.WriteLine("<td align=""right"" style=""width: 84px; border-bottom: black thin Solid""><h3>UnitQty</h3></td>")
                        f1.WriteLine("<td align=""left"" style=""width: 100px; border-bottom: black thin Solid""><h3>&nbsp;P.Unit</h3></td>")
                        f1.WriteLine("<td align=""right"" style=""width: 65px; border-bottom: black thin Solid""><h3>Qty</h3></td>")
                        f1.WriteLine("<td align=""right"" style=""width: 100px; border-bottom: black thin Solid""><h3>Rate</h3></td>")
                        f1.WriteLine("<td align=""right"" style=""width: 100px; border-bottom: black thin Solid""><h3>Dis</h3></td>")
                        f1.WriteLine("<td align=""right"" style=""width: 100px; border-bottom: black thin Solid""><h3>Amount</h3></td>")
                        f1.WriteLine("</tr>")
                        Page = Page + 1 : Pline = Pline + 1
                        ' This row markup matches the Else branch cell for cell; change both
                        ' together.
                        f1.WriteLine("<tr>")
                        ' (d + 1) numbers rows from 1, the same as in the Else branch, so
                        ' numbering stays continuous across the break.
                        f1.WriteLine("<td align=""left"" style=""width: 15px""><p>" + (d + 1).ToString + "</p></td>")
                        f1.WriteLine("<td align=""left"" style=""width: 400px""><p>" & dset.Tables(0).Rows(d).ItemArray(0) & "</p></td>")
                        ' Column 6 is TrnPOL.unit (aliased unitdis) and fills the Unit column.
                        ' Column 1, written further on, is the item's purchase-unit name shown as
                        ' P.Unit.
                        f1.WriteLine("<td align=""left"" style=""width: 60px""><p>" + dset.Tables(0).Rows(d).ItemArray(6).ToString + "</p></td>")
                        ' VB6.Format gives the numeric text two decimals, e.g. "12.5" becomes
                        ' "12.50".
                        f1.WriteLine("<td align=""right"" style=""width: 84px""><p>" + VB6.Format(dset.Tables(0).Rows(d).ItemArray(7).ToString, "0.00") + "</p></td>")
                        f1.WriteLine("<td align=""left"" style=""width: 100px""><p>&nbsp;&nbsp;" + dset.Tables(0).Rows(d).ItemArray(1).ToString + "</p></td>")
                        f1.WriteLine("<td align=""right"" style=""width: 65px""><p>" + VB6.Format(dset.Tables(0).Rows(d).ItemArray(2).ToString, "0.00") + "</p></td>")
                        f1.WriteLine("<td align=""right"" style=""width: 100px""><p>" + VB6.Format(dset.Tables(0).Rows(d).ItemArray(3).ToString, "0.00") + "</p></td>")
                        f1.WriteLine("<td align=""right"" style=""width: 100px""><p>" + VB6.Format(dset.Tables(0).Rows(d).ItemArray(4).ToString, "0.00") + "</p></td>")
                        f1.WriteLine("<td align=""right"" style=""width: 100px""><p>" + VB6.Format(dset.Tables(0).Rows(d).ItemArray(5).ToString, "0.00") + "</p></td></tr>")
                        ' After a break, Pline ends at 13 here: 7, plus five header increments,
                        ' plus this row. The padding below then writes 32 blank rows, for c from
                        ' 13 to 44.
                        Page = Page + 1 : Pline = Pline + 1
                    Else

                        f1.WriteLine("<tr>")
                        f1.WriteLine("<td align=""left"" style=""width: 15px""><p>" + (d + 1).ToString + "</p></td>")
                        f1.WriteLine("<td align=""left"" style=""width: 400px""><p>" & dset.Tables(0).Rows(d).ItemArray(0) & "</p></td>")
                        f1.WriteLine("<td align=""left"" style=""width: 60px""><p>" + dset.Tables(0).Rows(d).ItemArray(6).ToString + "</p></td>")
                        f1.WriteLine("<td align=""right"" style=""width: 84px""><p>" + VB6.Format(dset.Tables(0).Rows(d).ItemArray(7).ToString, "0.00") + "</p></td>")
                        f1.WriteLine("<td align=""left"" style=""width: 100px""><p>&nbsp;&nbsp;" + dset.Tables(0).Rows(d).ItemArray(1).ToString + "</p></td>")
                        f1.WriteLine("<td align=""right"" style=""width: 65px""><p>" + VB6.Format(dset.Tables(0).Rows(d).ItemArray(2).ToString, "0.00") + "</p></td>")
                        f1.WriteLine("<td align=""right"" style=""width: 100px""><p>" + VB6.Format(dset.Tables(0).Rows(d).ItemArray(3).ToString, "0.00") + "</p></td>")
                        f1.WriteLine("<td align=""right"" style=""width: 100px""><p>" + VB6.Format(dset.Tables(0).Rows(d).ItemArray(4).ToString, "0.00") + "</p></td>")
                        f1.WriteLine("<td align=""right"" style=""width: 100px""><p>" + VB6.Format(dset.Tables(0).Rows(d).ItemArray(5).ToString, "0.00") + "</p></td></tr>")
                        Page = Page + 1 : Pline = Pline + 1
                    End If
                    ' The sum uses the raw Amt while each row shows it rounded to two decimals, so
                    ' the total can differ from the printed figures by rounding. A null Amt makes
                    ' CDbl throw, which sends control to the Catch with only the rows so far in
                    ' f1.
                    a = a + CDbl(dset.Tables(0).Rows(d).ItemArray(5))
                Next
                ' Pads the table with blank rows so the total sits near the foot of the page. The
                ' loop bounds are fixed at entry, so a Pline of 30 writes 15 rows and leaves Pline
                ' at 45.
                If Pline < 44 Then
                    For c = Pline To 44
                        f1.WriteLine("<tr><td class =""lblHead"" >&nbsp</td></tr>")
                        Page = Page + 1 : Pline = Pline + 1
                    Next
                End If
                ' The total in words comes from ks002Lib.NumToText(a), and the figure is formatted from
                ' the same a.
                f1.WriteLine("<tr><td class =""lbl"" colspan =""8""  style=""width: 472px; height: 14px; border-top: black thin Solid""><b>Total Amount : </b> " + ks002Lib.NumToText(a) + "</td><td class =""digit""  align=""right"" style="" width: 200px;height: 14px; border-top: black thin Solid"" colspan =""2""><p>" + VB6.Format(a.ToString, "0.00") + "</p></td></tr>")
                Page = Page + 1 : Pline = Pline + 1
                f1.WriteLine("</table>")
                f1.WriteLine("<table style=""width: 635px; border-Top: black thin Solid"">")
                f1.WriteLine("<tr>")
                ' Terms (1) to (10) map to header columns T1 to T10, which are ItemArray(4) to
                ' ItemArray(13).
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">(1) Delivery Terms : " + ds.Tables(0).Rows(0).ItemArray(4).ToString + "</td>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">(6) Payment Terms : " + ds.Tables(0).Rows(0).ItemArray(9).ToString + "</td></tr>")
                f1.WriteLine("<tr>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">(2) P &amp; F : " + ds.Tables(0).Rows(0).ItemArray(5).ToString + " </td>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">(7) Insurance :" + ds.Tables(0).Rows(0).ItemArray(10).ToString + " </td></tr>")
                f1.WriteLine("<tr>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">(3) Excise Duty :" + ds.Tables(0).Rows(0).ItemArray(6).ToString + " </td>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">(8) Despatch Instruction :" + ds.Tables(0).Rows(0).ItemArray(11).ToString + " </td></tr>")
                f1.WriteLine("<tr>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">(4) CST/VAT :" + ds.Tables(0).Rows(0).ItemArray(7).ToString + " </td>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">(9) The Above Prices are :" + ds.Tables(0).Rows(0).ItemArray(12).ToString + " </td></tr>")
                f1.WriteLine("<tr>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">(5) Fright :" + ds.Tables(0).Rows(0).ItemArray(8).ToString + "</td>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">(10) Other :" + ds.Tables(0).Rows(0).ItemArray(13).ToString + "</td></tr>")
                Page = Page + 1 : Pline = Pline + 1
                f1.WriteLine("</table>")
                f1.WriteLine("<table style=""width: 635px; border-Top: black thin Solid"">")
                Page = Page + 1 : Pline = Pline + 1
                f1.WriteLine("<tr>")
                ' The specific instruction and the four terms-and-conditions lines are fixed text,
                ' the same on every order.
                f1.WriteLine("<td class =""lblHead""  style="" height: 8px;"">* Specific Instractions : Exc. Gate Pass To Be Provided.</td></tr>")
                f1.WriteLine("<tr>")
                f1.WriteLine("<td class =""lblHead""  style="" height: 8px;""><b>Terms &amp; Condition</b></td></tr>")
                f1.WriteLine("<tr>")
                f1.WriteLine("<td class =""tm""  style="" height: 8px;"">(1) Unless specified otherwise mentioned above includes Packing,Insurance,Freight,sales tax,ExciseDuty,erretion &amp; Commisioning charge etc.</td></tr>")
                f1.WriteLine("<tr>")
                f1.WriteLine("<td class =""tm""  style="" height: 8px;"">(2) Transpoter Copy of invoice is requrired for execisable goods.</td></tr>")
                f1.WriteLine("<tr>")
                f1.WriteLine("<td class =""tm""  style="" height: 8px;"">(3) Material supplied should be guaranteed for minimum 12 Month and shall be subject to approval at our works.</td></tr>")
                f1.WriteLine("<tr>")
                f1.WriteLine("<td class =""tm""  style="" height: 8px;"">(4) Without sals tax registration 10% shall be deducted from bill value.</td></tr>")
                Page = Page + 1 : Pline = Pline + 1
                f1.WriteLine("</table>")
                Page = Page + 1 : Pline = Pline + 1
                f1.WriteLine("<table style=""width: 635px"">")
                Page = Page + 1 : Pline = Pline + 1
                f1.WriteLine("<tr><td class =""lblHead""  style=""width: 635px; border-top:black thin solid;"">&nbsp</td></tr>")
                ' Prepared By and Authorised Sign. share one cell and are pushed apart by runs of
                ' non-breaking spaces, not by separate cells.
                f1.WriteLine("<tr><td class =""lblHead""  style="" height: 18px; border-bottom:black thin solid;width: 635px;"">&nbsp; &nbsp; &nbsp; &nbsp; (Prepared By) &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
                f1.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
                f1.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
                f1.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
                f1.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp;&nbsp; (Authorised Sign.)</td> </tr>")
                ' The footer stamps the print time from ServerDateTime, not from the order date.
                f1.WriteLine("</table><Center>Print-Out Date Time : " + ServerDateTime + "</Center></body></html>")
            End If
        Catch ex As Exception
            ' Only this message box reports the failure, and nothing is rethrown, so the caller
            ' cannot tell that the document is incomplete.
            MsgBox(ex.ToString)
        Finally
            ' The Finally runs after normal completion, after either early Exit Sub and after any
            ' exception, so cn ends closed whichever way the method leaves.
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub
#End Region
End Class
End Namespace
