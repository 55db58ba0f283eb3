' Builds a printable purchase order as an HTML page from SQL Server data and opens it in
' FrmBrowser. Printhtml first reads the order's approval status and stops unless the order is
' approved or IsPrintPO is True. It then loads the company row, the order header with party
' details, the item lines and the departments or indents into the form's shared data sets. It
' writes the page section by section, keeping a running line count in Pline that decides where a
' page break goes and how many blank rows pad the item table. The shared connection cn is closed
' and reopened between readers and closed again in Finally on every exit.
Imports System.IO
Imports ADODB
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing.Printing.PrinterSettings
Imports excel = Microsoft.Office.Interop.Excel
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form

#Region "Print File"
    ''' <summary>
    ''' Writes the purchase order with EntNo pocode for the current branch to an HTML file and opens
    ''' it in FrmBrowser. layout chooses between two layouts, 0 and 1. An unapproved order stops with
    ''' a message unless IsPrintPO is True. An order with no item lines stops with "No Data Found.".
    ''' </summary>
    Public Sub Printhtml(ByVal pocode As Integer, ByVal layout As Integer)
        Dim IsGSTReg As Boolean
        ' Declared outside the Try so the Catch block can still reach the writer and close it if
        ' writing fails part way.
        Dim f1 As StreamWriter
        Try
            Dim Department As String
            Dim CommandPo As Object
            IsGSTReg = False
            Dim lctr As Integer, l4ctr As Integer, ppline As Integer, PONO As String
            Dim PApprovalDate As String
            Dim PStatus As String
            Dim Rno As Integer
            Dim ctr As Integer, fline As String, lblTotal As Double
            Dim i As Integer, J As Integer
            Dim StrLine As String, StrNo As String

            ' Pline is a form member, not a local, so it is reset here so that each print starts
            ' its line count at zero.
            lctr = 0
            Pline = 0
            ppline = MaxLine
            Rno = 0
            Dim strArr() As String
            ReDim strArr(ppline)
            PApprovalDate = ""
            ' The order number is an Integer and goes into the text directly, while the branch is
            ' bound through the @Branchno parameter filled in below.
            Dim SearchCmd(4) As String
            SearchCmd(0) = "SELECT TrnPurchaseOrder.ApproveStatus,TrnPurchaseOrder.ApproveDt FROM  dbo.TrnPurchaseOrder INNER JOIN " & _
                                  "dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed WHERE dbo.TrnPurchaseOrder.EntNo='"
            SearchCmd(1) = pocode.ToString
            SearchCmd(2) = "' and IsEditDel = 'C' AND Branchno = "
            SearchCmd(3) = "@Branchno"
            SearchCmd(4) = ""

            CommandPo = New SqlCommand(String.Concat(SearchCmd), cn)
            ' If(branchno, "") binds an empty string when branchno is Nothing. The same pattern is
            ' used for every query in this method.
            CommandPo.Parameters.AddWithValue("@Branchno", If(branchno, ""))
            ' Closing and reopening gives the reader a fresh open connection, whatever state an
            ' earlier call left cn in.
            cn.Close()
            cn.Open()
            drpo = CommandPo.ExecuteReader()
            ' Read is called before HasRows is checked. If the order is not found, PStatus keeps
            ' "P" and is treated as not approved.
            drpo.Read()
            PStatus = "P"

            If drpo.HasRows Then
                PStatus = drpo(0).ToString.ToUpper
                If IsDBNull(drpo(1)) Then
                    PApprovalDate = ""
                Else
                    ' Used only by layout 0, on the party block's third row, and only when the
                    ' status is "A".
                    PApprovalDate = Format(drpo(1), "dd/MM/yyyy")
                End If


            End If
            ' With IsPrintPO True, the approval check is skipped and any status prints. The Exit
            ' Sub still runs the Finally block, so the connection is closed.
            If IsPrintPO = False Then
                If PStatus = "A" Then
                Else
                    MsgBox("PO Not Approved , So, You Can't Print PO ! ! !")
                    Exit Sub
                End If
            End If


            ' Closing cn also releases the still-open drpo reader, so the data adapters below can
            ' run on the same connection.
            cn.Close()
            cn.Open()

            ' Later code reads this row by position: 0 name, 1 and 2 address, 6 Email, 9 and 10
            ' GstNo and GstDt, 11 and 12 CstNo and CstDt, 13 StxNo.
            adp = New SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2,GstNo,GstDt, CstNo, CstDt,StxNo FROM MstCmp where CmpNo=@Branchno", cn)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", If(branchno, ""))
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")

            ' Column positions used later: 0 Series, 1 CdPoNo, 2 PODate, 3 RefNo, 4 to 13 T1 to
            ' T10, 14 party name, 15 to 17 Address1, Address2 and Mobile, 18 to 22 GstNo, GstDt,
            ' CstNo, CstDt and PanNo, 23 City, 24 Other5.
            Me.adp = New SqlDataAdapter("SELECT Series, CdPoNo, PODate, RefNo, T1, T2, T3, T4, T5, T6, T7, T8, T9, T10,dbo.MstLedger.LedNmE, dbo.MstLedger.Address1, dbo.MstLedger.Address2,dbo.MstLedger.Mobile, MstLedger.GstNo, MstLedger.GstDt, MstLedger.CstNo, MstLedger.CstDt, MstLedger.PanNo,MstLedger.City,MstLedger.Other5 FROM  dbo.TrnPurchaseOrder INNER JOIN " & _
                                 "dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed WHERE dbo.TrnPurchaseOrder.EntNo='" & pocode.ToString & "' and IsEditDel = 'C' AND Branchno = @Branchno", cn)
            Me.adp.SelectCommand.Parameters.AddWithValue("@Branchno", If(branchno, ""))
            ds.Reset()
            adp.Fill(ds, "TrnPurchaseO")
            ' Returns item lines only. The MstItm.Data filter and the two MstGen joins, on unit
            ' and item group, drop any line whose item lacks either master. Lines with POQty 0 are
            ' left out, so an order whose lines are all zero hits "No Data Found." below.
            sql = "SELECT dbo.MstItm.ItemNmE,  dbo.MstGen.Name, dbo.TrnPOL.POQty, dbo.TrnPOL.Rate, dbo.TrnPOL.Disc, dbo.TrnPOL.Amt,dbo.TrnPOL.unit AS unitdis,dbo.TrnPOL.Unitqty,TrnPOL.Descript,MstItm.OitemNo FROM  dbo.TrnPurchaseOrder INNER JOIN " & _
                  "dbo.TrnPOL ON dbo.TrnPurchaseOrder.EntNo = dbo.TrnPOL.EntNo INNER JOIN dbo.MstItm ON dbo.TrnPOL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN dbo.MstGen As MstGen_1 ON dbo.MstItm.ItGrCd = MstGen_1.MstID " & _
                  "WHERE (dbo.TrnPurchaseOrder.IsEditDel = 'C') AND (dbo.MstItm.Data = 'ITM') AND dbo.TrnPurchaseOrder.EntNo='" & pocode.ToString & "' and  dbo.TrnPurchaseOrder.Branchno = @Branchno " & _
                  "AND dbo.MstGen.MstName = 'UNIT' AND MstGen_1.MstName='ITEM GROUP' And (TrnPOL.POQty <> 0)"

            adp = New SqlDataAdapter(sql, cn)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", If(branchno, ""))
            dset.Reset()
            adp.Fill(dset, "TrnPurchaseOrder")

            ' Department names come from the linked indents when the form's PO type is "Indent".
            ' Otherwise they come from each line's DepId.
            Department = ""
            If cmbpotype.Text = "Indent" Then
                Me.adp = New SqlDataAdapter("SELECT DISTINCT dbo.MstGen.Name,dbo.TrnIndent.CdIndNo,TrnIndent.IndDate FROM dbo.MstGen INNER JOIN dbo.TrnIndent ON dbo.MstGen.MstID = dbo.TrnIndent.CdDept INNER JOIN dbo.TrnPurchaseOrder INNER JOIN dbo.TrnPOL ON dbo.TrnPurchaseOrder.EntNo = dbo.TrnPOL.EntNo ON dbo.TrnIndent.CdIndNo = dbo.TrnPOL.indentno AND dbo.TrnIndent.Series = dbo.TrnPOL.indseries WHERE (dbo.TrnPurchaseOrder.IsEditDel = 'C') AND dbo.TrnPurchaseOrder.EntNo='" & pocode.ToString & "' AND dbo.TrnPurchaseOrder.Branchno = @Branchno AND dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIndent.IsEditDel = 'C'", cn)
                Me.adp.SelectCommand.Parameters.AddWithValue("@Branchno", If(branchno, ""))
                dsetM.Reset()
                adp.Fill(dsetM, "TrnPurchaseOrder")
            Else
                ' This query returns CdIndNo 0 and an empty IndDate, so the indent loop below
                ' still runs and builds C4 and PONO from those constants.
                Me.adp = New SqlDataAdapter("SELECT DISTINCT dbo.MstGen.Name,0 as CdIndNo,'' As IndDate FROM dbo.TrnPOL INNER JOIN dbo.MstGen ON dbo.TrnPOL.DepId = dbo.MstGen.MstID INNER JOIN " & _
                "dbo.TrnPurchaseOrder ON dbo.TrnPOL.EntNo = dbo.TrnPurchaseOrder.EntNo WHERE (dbo.TrnPurchaseOrder.IsEditDel = 'C') AND dbo.TrnPurchaseOrder.EntNo='" & pocode.ToString & "' " & _
                "AND dbo.TrnPurchaseOrder.Branchno = @Branchno AND dbo.MstGen.MstName = 'DEPARTMENT'", cn)
                Me.adp.SelectCommand.Parameters.AddWithValue("@Branchno", If(branchno, ""))
                dsetM.Reset()
                adp.Fill(dsetM, "TrnPurchaseOrder")
                Department = gridtxtdepartment.TextBox1.Text
            End If
            ' fline collects the distinct department names and PONO the distinct indent keys, each
            ' as a comma-terminated list.
            fline = ""
            PONO = ""
            Dim C4(4) As String
            Dim K4 As Integer

            ' K4 counts distinct indent keys and chooses which of the three header slots C4(1) to
            ' C4(3) receives each one.
            K4 = 1
            If dsetM.Tables(0).Rows.Count = 0 Then
            Else
                For l4ctr = 0 To dsetM.Tables(0).Rows.Count - 1
                    ' The list is wrapped in leading and trailing commas so that only whole names
                    ' match. For example, with fline "STORES," a second STORES row tests
                    ' ",STORES," and is skipped, while "STORE" would not match.
                    If ("," & fline).Contains("," & dsetM.Tables(0).Rows(l4ctr).ItemArray(0) & ",") Then
                    Else
                        fline = fline + dsetM.Tables(0).Rows(l4ctr).ItemArray(0) + ","
                    End If

                    ' An indent key is its number and its date as dd/MM joined by "-". A key
                    ' already in PONO does not advance K4.
                    If ("," & PONO).Contains("," & CStr(dsetM.Tables(0).Rows(l4ctr).Item("CdIndNo")) & "-" & Format(dsetM.Tables(0).Rows(l4ctr).Item("IndDate"), "dd/MM") & ",") Then
                    Else

                        ' Keys 1 and 2 fill C4(1), keys 3 to 5 fill C4(2), and keys 6 to 8 fill
                        ' C4(3). For example, indents 12 and 15 give C4(1) "12-dd/MM,15-dd/MM". A
                        ' ninth or later key falls through every case and appears in no slot.
                        Select Case K4
                            Case 1
                                C4(1) = CStr(dsetM.Tables(0).Rows(l4ctr).Item("CdIndNo")) & "-" & Format(dsetM.Tables(0).Rows(l4ctr).Item("IndDate"), "dd/MM")
                            Case 2
                                C4(1) = C4(1) & "," & CStr(dsetM.Tables(0).Rows(l4ctr).Item("CdIndNo")) & "-" & Format(dsetM.Tables(0).Rows(l4ctr).Item("IndDate"), "dd/MM")
                            Case 3
                                C4(2) = CStr(dsetM.Tables(0).Rows(l4ctr).Item("CdIndNo")) & "-" & Format(dsetM.Tables(0).Rows(l4ctr).Item("IndDate"), "dd/MM")
                            Case 4
                                C4(2) = C4(2) & "," & CStr(dsetM.Tables(0).Rows(l4ctr).Item("CdIndNo")) & "-" & Format(dsetM.Tables(0).Rows(l4ctr).Item("IndDate"), "dd/MM")
                            Case 5
                                C4(2) = C4(2) & "," & CStr(dsetM.Tables(0).Rows(l4ctr).Item("CdIndNo")) & "-" & Format(dsetM.Tables(0).Rows(l4ctr).Item("IndDate"), "dd/MM")
                            Case 6
                                C4(3) = CStr(dsetM.Tables(0).Rows(l4ctr).Item("CdIndNo")) & "-" & Format(dsetM.Tables(0).Rows(l4ctr).Item("IndDate"), "dd/MM")
                            Case 7
                                C4(3) = C4(3) & "," & CStr(dsetM.Tables(0).Rows(l4ctr).Item("CdIndNo")) & "-" & Format(dsetM.Tables(0).Rows(l4ctr).Item("IndDate"), "dd/MM")
                            Case 8
                                C4(3) = C4(3) & "," & CStr(dsetM.Tables(0).Rows(l4ctr).Item("CdIndNo")) & "-" & Format(dsetM.Tables(0).Rows(l4ctr).Item("IndDate"), "dd/MM")
                        End Select
                        K4 = K4 + 1
                        ' PONO is appended for every new key, including those past the eighth, so
                        ' the duplicate test above still sees them.
                        PONO = PONO & CStr(dsetM.Tables(0).Rows(l4ctr).Item("CdIndNo")) & "-" & Format(dsetM.Tables(0).Rows(l4ctr).Item("IndDate"), "dd/MM") & ","
                    End If
                Next l4ctr
                ' Drops the trailing comma. This runs only when at least one department row
                ' exists, so fline is never empty here.
                fline = Mid(fline, 1, fline.Length - 1)
            End If


            ' Stops before the output file is created, so no partial page is written or opened.
            If dset.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data Found.")
                Exit Sub
            End If
            ctr = dset.Tables(0).Rows.Count
            StrLine = (dset.Tables(0).Rows.Count + ppline) / MaxLine
            If StrLine > 1 Then
                StrNo = Mid(StrLine, 1, InStr(".", StrLine).ToString.Length)
                ReDim strArr(ppline + dset.Tables(0).Rows.Count + (CInt(StrNo) + 1) * 5)
            Else
                ReDim strArr(ppline + dset.Tables(0).Rows.Count)
            End If
            ' StreamWriter with a path alone replaces any earlier file at this fixed location. A
            ' missing folder raises an exception, which ends in the Catch message.
            f1 = New StreamWriter("C:\Temp1\PurchaseOrder1.html")
            f1.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.1//EN"" ""http://www.w3.org/TR/xhtml11/DTD/xhtml11.dtd"">")
            ' lctr and Pline grow together through most of the method, but only Pline is later
            ' reset per page and compared against page limits.
            lctr = lctr + 1
            Pline = Pline + 1
            f1.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"" >")
            lctr = lctr + 1
            Pline = Pline + 1
            f1.WriteLine("<head>")
            lctr = lctr + 1
            Pline = Pline + 1
            f1.WriteLine("<title>PO Printing</title>")
            lctr = lctr + 1
            Pline = Pline + 1
            ' Styles used below: p for item cells, h3 for table headings, lbl and digit for the
            ' total row, tm for fine print, and lblHead for most text.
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
            lctr = lctr + 1
            Pline = Pline + 1
            f1.WriteLine("<body style=""font-variant: normal"">")
            lctr = lctr + 1
            Pline = Pline + 1
            f1.WriteLine("<table style=""width: 635px"">")
            lctr = lctr + 1
            Pline = Pline + 1
            ' Each of the three centred company rows adds two to Pline but one to lctr.
            f1.WriteLine("<tr><td colspan ='2' class =""lblHead"" align=""center"" ><b>" & dsCname.Tables(0).Rows(0).ItemArray(0) & "</b></td></tr>")
            lctr = lctr + 1
            Pline = Pline + 1
            Pline = Pline + 1
            f1.WriteLine("<tr><td colspan ='2' class =""lblHead""  align =""center"" >" & dsCname.Tables(0).Rows(0).ItemArray(1) & "</td></tr>")
            lctr = lctr + 1
            Pline = Pline + 1
            Pline = Pline + 1
            f1.WriteLine("<tr><td colspan ='2' class =""lblHead"" align =""center"" >" & dsCname.Tables(0).Rows(0).ItemArray(2) & "</td></tr>")
            lctr = lctr + 1
            Pline = Pline + 1
            Pline = Pline + 1
            IsGSTReg = False
            ' PODate, column 2 of the header row, is compared with a fixed cut-off. Orders dated
            ' after it print GSTIN and SGST/CGST/IGST wording; earlier ones print Tin, CST and
            ' excise wording. With no header row, Rows(0) throws and the Catch shows the error.
            If CDate(ds.Tables(0).Rows(0).ItemArray(2)) > CDate("30 Jun 2017") Then IsGSTReg = True
            If IsGSTReg = True Then
                If layout = 0 Then
                    ' The company GSTIN shown is column 13, StxNo, not the GstNo column.
                    f1.WriteLine(" <tr> <td class =""lblHead"" style=""width: 250px"" align=""Left""><b>E Mail  : </b>" & dsCname.Tables(0).Rows(0).ItemArray(6) & "</td><td class ='lblHead' style='width: 385px' align='Right'><b>GSTIN  :</b> " & dsCname.Tables(0).Rows(0).ItemArray(13) & "</td> </tr>")
                Else
                    f1.WriteLine(" <tr> <td class =""lblHead"" style=""width: 250px"" align=""Left""></td><td class ='lblHead' style='width: 385px' align='Right'><b>GSTIN  :</b> " & dsCname.Tables(0).Rows(0).ItemArray(13) & "</td> </tr>")
                End If
                lctr = lctr + 1
                Pline = Pline + 1
            Else
                If layout = 0 Then
                    f1.WriteLine(" <tr> <td class =""lblHead"" style=""width: 250px"" align=""Left""><b>E Mail  : </b>" & dsCname.Tables(0).Rows(0).ItemArray(6) & "</td><td class ='lblHead' style='width: 385px' align='Right'><b>Tin No :</b> " & dsCname.Tables(0).Rows(0).ItemArray(9) & "<b>&nbsp;&nbsp;Date :</b> " & dsCname.Tables(0).Rows(0).ItemArray(10) & "</td> </tr>")
                Else
                    ' Layout 1 puts Tin and CST on one row, while layout 0 adds a separate CST row
                    ' below. Both cases count two lines.
                    f1.WriteLine(" <tr> <td class =""lblHead"" style=""width: 250px"" align=""Left""><b> Tin No.:</b> " + dsCname.Tables(0).Rows(0).ItemArray(9) + "<b> Date : </b> " & dsCname.Tables(0).Rows(0).ItemArray(10) & "</td><td class ='lblHead' style='width: 385px' align='Right'><b>CST No :</b> " & dsCname.Tables(0).Rows(0).ItemArray(11) & "<b>&nbsp;&nbsp;Date :</b> " & dsCname.Tables(0).Rows(0).ItemArray(12) & "</td> </tr>")
                End If

                lctr = lctr + 1
                Pline = Pline + 1

                If layout = 0 Then
                    f1.WriteLine(" <tr> <td class =""lblHead"" style=""width: 250px"" align=""Left""></td><td class ='lblHead' style='width: 385px' align='Right'><b>CST No :</b> " & dsCname.Tables(0).Rows(0).ItemArray(11) & "<b>&nbsp;&nbsp;Date :</b> " & dsCname.Tables(0).Rows(0).ItemArray(12) & "</td> </tr>")
                End If
                ' This is counted even when layout is 1 and no CST row is written, so both layouts
                ' count the same number of lines.
                lctr = lctr + 1
                Pline = Pline + 1
            End If

            ' The title row and the closing table tag are counted as one line.
            f1.WriteLine("<tr><td colspan ='2' class =""lblHead"" align =""center""  style=""height: 17px""><u><b>PURCHASE ORDER</b></u></td></tr>")

            f1.WriteLine("</table>")
            lctr = lctr + 1
            Pline = Pline + 1
            f1.WriteLine("<table style=""width: 635px; border-bottom: black thin Solid;"">")
            lctr = lctr + 1
            Pline = Pline + 1
            f1.WriteLine("<tr><td align=""left"" class =""lblHead"" colspan =""2""   style="" width: 267px"">To,</td></tr>")
            lctr = lctr + 1
            Pline = Pline + 1
            ' First party row: party name on the left, with PO number and order date on the right.
            f1.WriteLine("<tr><td align=""left"" class =""lblHead""  style="" width: 435px; height: 16px"">" & _
            ds.Tables(0).Rows(0).ItemArray(14).ToString & "</td><td align =""left"" class =""lblHead""  style="" height: 16px; width: 200px;"">" & "PO No    : -  " & ds.Tables(0).Rows(0).ItemArray(1).ToString & "Dt:-" & ds.Tables(0).Rows(0).ItemArray(2) & "</td></tr>")
            lctr = lctr + 1
            Pline = Pline + 1

            f1.WriteLine("<tr><td align=""left"" class =""lblHead""  style="" width: 435px; height: 16px;"">" & ds.Tables(0).Rows(0).ItemArray(15).ToString & "</td><td align=""left"" class =""lblHead""  style="" width: 200px; height: 16px; "">" & "Ref No: - " & ds.Tables(0).Rows(0).ItemArray(3).ToString & "</td></tr>")
            lctr = lctr + 1
            Pline = Pline + 1

            ' Layout 1 appends the party city to the second address line.
            If layout = 1 Then
                f1.WriteLine("<tr><td align=""left"" class =""lblHead""  style="" height: 16px; width: 435px;"">" & Trim(ds.Tables(0).Rows(0).ItemArray(16).ToString) & " City : " & ds.Tables(0).Rows(0).ItemArray(23).ToString & "</td>")
            Else
                f1.WriteLine("<tr><td align=""left"" class =""lblHead""  style="" height: 16px; width: 435px;"">" & ds.Tables(0).Rows(0).ItemArray(16).ToString & "</td>")
            End If

            ' Gives the third party row a second cell only for layout 0 with status "A". Otherwise
            ' the row has one cell.
            If layout = 0 Then
                If PStatus = "A" Then
                    f1.WriteLine("<td align=""left"" class =""lblHead"">" & "Approval Date : - " & PApprovalDate & "</td>")
                End If
            End If
            f1.WriteLine("</tr>")
            lctr = lctr + 1
            Pline = Pline + 1

            ' Layout 0 ends the mobile row with the standing phrase about subsequent discussion.
            ' Layout 1 spans both columns instead.
            If layout = 0 Then
                f1.WriteLine("<tr><td align=""left"" class =""lblHead"">" & "Mobile No: - " & ds.Tables(0).Rows(0).ItemArray(17).ToString & " &nbsp;&nbsp;And subsequent discussion held with you.</td>")
            Else
                f1.WriteLine("<tr><td align=""left"" class =""lblHead""  colspan=""2"">" & "Mobile No: - " & ds.Tables(0).Rows(0).ItemArray(17).ToString & " &nbsp;&nbsp;</td>")
            End If
            f1.WriteLine("</tr>")
            lctr = lctr + 1
            Pline = Pline + 1


            ' The two party tax rows carry indent slots C4(1) and C4(2) on the right when the PO
            ' type is "Indent". The PAN row below carries C4(3).
            If IsGSTReg = True Then


                ' The party GSTIN printed here is column 24, Other5.
                f1.WriteLine(" <tr> <td class =""lblHead"" style=""width: 400px"" align=""Left"">GSTIN     : " & ds.Tables(0).Rows(0).ItemArray(24) & "&nbsp;&nbsp;    </td>")
                If cmbpotype.Text = "Indent" Then
                    f1.WriteLine("<td align=""left"" class =""lblHead"">" & "Indent :- " & C4(1) & "</td>")
                End If
                f1.WriteLine("</tr>")
                lctr = lctr + 1
                Pline = Pline + 1
                f1.WriteLine(" <tr> <td class =""lblHead"" style=""width: 400px"" align=""Left"">           &nbsp;&nbsp;        </td>")
                If cmbpotype.Text = "Indent" Then
                    f1.WriteLine("<td align=""left"" class =""lblHead"">" & "" & C4(2) & "</td>")
                End If
                f1.WriteLine("</tr>")
                lctr = lctr + 1
                Pline = Pline + 1
            Else
                ' Pre-cut-off orders show the party's GstNo and GstDt labelled as Tin, then CstNo
                ' and CstDt on the next row.
                f1.WriteLine(" <tr> <td class =""lblHead"" style=""width: 400px"" align=""Left"">Tin No.   : " & ds.Tables(0).Rows(0).ItemArray(18) & "&nbsp;&nbsp;Date : " & ds.Tables(0).Rows(0).ItemArray(19) & "</td>")
                If cmbpotype.Text = "Indent" Then
                    f1.WriteLine("<td align=""left"" class =""lblHead"">" & "Indent :- " & C4(1) & "</td>")
                End If
                f1.WriteLine("</tr>")
                lctr = lctr + 1
                Pline = Pline + 1
                f1.WriteLine(" <tr> <td class =""lblHead"" style=""width: 400px"" align=""Left"">CST No. : " & ds.Tables(0).Rows(0).ItemArray(20) & "&nbsp;&nbsp;Date : " & ds.Tables(0).Rows(0).ItemArray(21) & "</td>")
                If cmbpotype.Text = "Indent" Then
                    f1.WriteLine("<td align=""left"" class =""lblHead"">" & "" & C4(2) & "</td>")
                End If
                f1.WriteLine("</tr>")
                lctr = lctr + 1
                Pline = Pline + 1
            End If

            f1.WriteLine("<tr><td class =""lblHead"" >" & "PAN Number : " & ds.Tables(0).Rows(0).ItemArray(22) & "</td>")
            If cmbpotype.Text = "Indent" Then
                f1.WriteLine("<td align=""left"" class =""lblHead"">" & "" & C4(3) & "</td>")
            End If
            f1.WriteLine("</tr>")
            lctr = lctr + 1
            Pline = Pline + 1

            ' Both branches write the same department row built from fline.
            If cmbpotype.Text = "Indent" Then
                f1.WriteLine("<tr><td class =""lblHead"" colspan =""2""  >" & "Department : " & fline & "</td></tr>")
                lctr = lctr + 1
                Pline = Pline + 1
            Else
                f1.WriteLine("<tr><td class =""lblHead"" colspan =""2""  >" & "Department : " & fline & "</td></tr>")
                lctr = lctr + 1
                Pline = Pline + 1
            End If

            f1.WriteLine("<tr><td class =""tm"" colspan =""2""  style=""width :635; height: 16px;"">With reference to your mentioned offer, we are pleased to issue this P.O. for the supply of items mentioned here below.</td></tr>")
            lctr = lctr + 1
            Pline = Pline + 1
            f1.WriteLine("</table>")
            lctr = lctr + 1
            Pline = Pline + 1
            ' The item table heading row is written once here and again after a page break inside
            ' the loop.
            f1.WriteLine("<table style=""width: 635px;"">")
            lctr = lctr + 1
            Pline = Pline + 1
            f1.WriteLine("<tr>")
            f1.WriteLine("<td align=""left"" style=""width: 15px; border-bottom: black thin Solid""><h3>#</h3></td>")
            f1.WriteLine("<td align=""left"" style=""width: 264px; border-bottom: black thin Solid""><h3>Item Name</h3></td>")
            f1.WriteLine("<td align=""right"" style=""width: 56px; border-bottom: black thin Solid""><h3>HSN Code</h3></td>")
            f1.WriteLine("<td align=""left"" style=""width: 54px; border-bottom: black thin Solid""><h3>&nbsp;P.Unit</h3></td>")
            f1.WriteLine("<td align=""right"" style=""width: 56px; border-bottom: black thin Solid""><h3>Qty</h3></td>")
            f1.WriteLine("<td align=""right"" style=""width: 50px; border-bottom: black thin Solid""><h3>Rate</h3></td>")
            f1.WriteLine("<td align=""right"" style=""width: 47px; border-bottom: black thin Solid""><h3>Dis</h3></td>")
            f1.WriteLine("<td align=""right"" style=""width: 56px; border-bottom: black thin Solid""><h3>Amount</h3></td>")
            f1.WriteLine("</tr>")
            lctr = lctr + 1
            Pline = Pline + 1
            ' Accumulates column 5, Amt, over all printed lines, regardless of which page each
            ' falls on.
            lblTotal = 0
            For i = 0 To dset.Tables(0).Rows.Count - 1
                ' A break happens only at the last item, when ctr equals i + 1, and only if the
                ' count has reached 41. So at most one break occurs, and only the final item moves
                ' to the next page.
                If ctr = i + 1 And Pline >= 41 Then
                    lctr = lctr + 1
                    Pline = Pline + 1
                    f1.WriteLine("</table>")
                    f1.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                    f1.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                    ' The continuation note shows Rno before it is incremented.
                    f1.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;" & Str(Rno) & " Contd...")
                    f1.WriteLine("<p style = page-break-after:always> </p>")

                    lctr = lctr + 1
                    Pline = Pline + 1
                    Rno = Rno + 1

                    lctr = lctr + 1
                    ' After the break, counting restarts at 7 for the new page before its repeated
                    ' header lines are added.
                    Pline = 7

                    f1.WriteLine("<table style=""width: 635px; border-bottom: black thin Solid;"">")
                    lctr = lctr + 1
                    Pline = Pline + 1
                    ' The repeated header shows Series and CdPoNo joined by "-", unlike the first
                    ' page, which shows only CdPoNo.
                    f1.WriteLine("<tr><td align =""left"" class =""lblHead""  style="" height: 16px; width: 435px;"">" & "PO No    : -  " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString & "</td><td align=""left"" class =""lblHead""  style="" width: 200px; height: 16px; "">" & "Date   : - " & ds.Tables(0).Rows(0).ItemArray(2) & "</td></tr>")
                    lctr = lctr + 1
                    Pline = Pline + 1
                    f1.WriteLine("</table>")
                    lctr = lctr + 1
                    Pline = Pline + 1
                    f1.WriteLine("<table style=""width: 635px;"">")
                    lctr = lctr + 1
                    Pline = Pline + 1
                    f1.WriteLine("<tr>")
                    f1.WriteLine("<td align=""left"" style=""width: 15px; border-bottom: black thin Solid""><h3>#</h3></td>")
                    f1.WriteLine("<td align=""left"" style=""width: 264px; border-bottom: black thin Solid""><h3>Item Name</h3></td>")
                    f1.WriteLine("<td align=""right"" style=""width: 56px; border-bottom: black thin Solid""><h3>HSN Code</h3></td>")
                    f1.WriteLine("<td align=""left"" style=""width: 54px; border-bottom: black thin Solid""><h3>&nbsp;P.Unit</h3></td>")
                    f1.WriteLine("<td align=""right"" style=""width: 56px; border-bottom: black thin Solid""><h3>Qty</h3></td>")
                    f1.WriteLine("<td align=""right"" style=""width: 50px; border-bottom: black thin Solid""><h3>Rate</h3></td>")
                    f1.WriteLine("<td align=""right"" style=""width: 47px; border-bottom: black thin Solid""><h3>Dis</h3></td>")
                    f1.WriteLine("<td align=""right"" style=""width: 56px; border-bottom: black thin Solid""><h3>Amount</h3></td>")
                    f1.WriteLine("</tr>")
                    lctr = lctr + 1
                    Pline = Pline + 1

                    f1.WriteLine("<tr>")
                    f1.WriteLine("<td align=""left"" style=""width: 15px""><p>" + (i + 1).ToString + "</p></td>")
                    f1.WriteLine("<td align=""left"" style=""width: 264px""><p>" & dset.Tables(0).Rows(i).ItemArray(0) & "</p></td>")
                    ' Column 9, OitemNo, fills the cell under the "HSN Code" heading.
                    f1.WriteLine("<td align=""right"" style=""width: 100px""><p>" & dset.Tables(0).Rows(i).ItemArray(9).ToString + "</p></td>")
                    f1.WriteLine("<td align=""left"" style=""width: 100px""><p>&nbsp;&nbsp;" & dset.Tables(0).Rows(i).ItemArray(1).ToString + "</p></td>")
                    ' Quantity is shown with three decimals. Rate, discount and amount below use
                    ' two.
                    f1.WriteLine("<td align=""right"" style=""width: 100px""><p>" & VB6.Format(dset.Tables(0).Rows(i).ItemArray(2).ToString, "0.000") + "</p></td>")
                    f1.WriteLine("<td align=""right"" style=""width: 150px""><p>" & VB6.Format(dset.Tables(0).Rows(i).ItemArray(3).ToString, "0.00") + "</p></td>")
                    f1.WriteLine("<td align=""right"" style=""width: 100px""><p>" & VB6.Format(dset.Tables(0).Rows(i).ItemArray(4).ToString, "0.00") + "</p></td>")
                    f1.WriteLine("<td align=""right"" style=""width: 100px""><p>" & VB6.Format(dset.Tables(0).Rows(i).ItemArray(5).ToString, "0.00") + "</p></td></tr>")
                    lctr = lctr + 1
                    Pline = Pline + 1
                    ' Each item takes a second row, with Descript under the item name, and it
                    ' counts as its own line.
                    f1.WriteLine("<tr>")
                    f1.WriteLine("<td align=""left"" style=""width: 15px""><p>&nbsp;&nbsp;</p></td>")
                    f1.WriteLine("<td align=""left"" style=""width: 400px""><p>" & dset.Tables(0).Rows(i).ItemArray(8) & "</p></td>")
                    lctr = lctr + 1
                    Pline = Pline + 1
                Else
                    f1.WriteLine("<tr>")
                    f1.WriteLine("<td align=""left"" style=""width: 15px""><p>" + (i + 1).ToString + "</p></td>")
                    f1.WriteLine("<td align=""left"" style=""width: 264px""><p>" & dset.Tables(0).Rows(i).ItemArray(0) & "</p></td>")
                    f1.WriteLine("<td align=""right"" style=""width: 100px""><p>" & dset.Tables(0).Rows(i).ItemArray(9).ToString + "</p></td>")
                    f1.WriteLine("<td align=""left"" style=""width: 100px""><p>&nbsp;&nbsp;" & dset.Tables(0).Rows(i).ItemArray(1).ToString + "</p></td>")
                    f1.WriteLine("<td align=""right"" style=""width: 100px""><p>" & VB6.Format(dset.Tables(0).Rows(i).ItemArray(2).ToString, "0.000") + "</p></td>")
                    f1.WriteLine("<td align=""right"" style=""width: 100px""><p>" & VB6.Format(dset.Tables(0).Rows(i).ItemArray(3).ToString, "0.00") + "</p></td>")
                    f1.WriteLine("<td align=""right"" style=""width: 100px""><p>" & VB6.Format(dset.Tables(0).Rows(i).ItemArray(4).ToString, "0.00") + "</p></td>")
                    f1.WriteLine("<td align=""right"" style=""width: 100px""><p>" & VB6.Format(dset.Tables(0).Rows(i).ItemArray(5).ToString, "0.00") + "</p></td></tr>")
                    lctr = lctr + 1
                    Pline = Pline + 1
                    f1.WriteLine("<tr>")
                    f1.WriteLine("<td align=""left"" style=""width: 15px""><p>&nbsp;&nbsp;</p></td>")
                    f1.WriteLine("<td align=""left"" style=""width: 400px""><p>" & dset.Tables(0).Rows(i).ItemArray(8) & "</p></td>")
                    lctr = lctr + 1
                    Pline = Pline + 1
                End If

                ' CDbl on column 5 raises an exception if Amt is null, and that exception ends in
                ' the Catch message.
                lblTotal = lblTotal + CDbl(dset.Tables(0).Rows(i).ItemArray(5))
            Next i

            ' The loop bounds are fixed on entry, so 45 minus Pline blank rows are written. For
            ' example, Pline 30 gives rows for J = 30 to 44, which is 15 rows, and Pline ends at
            ' 45.
            If Pline < 44 Then

                For J = Pline To 44
                    f1.WriteLine("<tr><td class =""lblHead"" >" & "&nbsp" & "</td></tr>")
                    lctr = lctr + 1
                    Pline = Pline + 1
                Next
            End If
            ' The total row spans six columns for the ks002Lib.NumToText result and two for the
            ' figure formatted to two decimals.
            f1.WriteLine("<tr><td class =""lbl"" colspan =""6""  style=""width: 500px; height: 14px; border-top: black thin Solid""><b>Total Amount : </b> " & ks002Lib.NumToText(lblTotal) & "</td><td class =""digit""  align=""right"" style="" width: 200px;height: 14px; border-top: black thin Solid"" colspan =""2""><p>" & VB6.Format(lblTotal.ToString, "0.00") & "</p></td></tr>")
            lctr = lctr + 1
            Pline = Pline + 1
            f1.WriteLine("</table>")
            f1.WriteLine("<table style=""width: 635px; border-Top: black thin Solid"">")
            f1.WriteLine("<tr>")
            ' T1 to T10 are printed in two columns, numbered 1 to 5 on the left and 6 to 10 on the
            ' right. Only the labels for T3 to T5 and T9 depend on IsGSTReg.
            If IsGSTReg = True Then
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(1) Delivery Terms : " & ds.Tables(0).Rows(0).ItemArray(4).ToString & "</td>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(6) Payment Terms : " & ds.Tables(0).Rows(0).ItemArray(9).ToString & "</td></tr>")

                f1.WriteLine("<tr>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(2) P &amp; F : " & ds.Tables(0).Rows(0).ItemArray(5).ToString & " </td>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(7) Insurance :" & ds.Tables(0).Rows(0).ItemArray(10).ToString & " </td></tr>")

                f1.WriteLine("<tr>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(3) SGST        :" & ds.Tables(0).Rows(0).ItemArray(6).ToString & " </td>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(8) Despatch Instruction :" & ds.Tables(0).Rows(0).ItemArray(11).ToString & " </td></tr>")

                f1.WriteLine("<tr>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(4) CGST    :" & ds.Tables(0).Rows(0).ItemArray(7).ToString & " </td>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(9) Freight :" & ds.Tables(0).Rows(0).ItemArray(12).ToString & " </td></tr>")

                f1.WriteLine("<tr>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(5) IGST   :" & ds.Tables(0).Rows(0).ItemArray(8).ToString & "</td>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(10) Other :" & ds.Tables(0).Rows(0).ItemArray(13).ToString & "</td></tr>")
            Else

                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(1) Delivery Terms : " & ds.Tables(0).Rows(0).ItemArray(4).ToString & "</td>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(6) Payment Terms : " & ds.Tables(0).Rows(0).ItemArray(9).ToString & "</td></tr>")

                f1.WriteLine("<tr>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(2) P &amp; F : " & ds.Tables(0).Rows(0).ItemArray(5).ToString & " </td>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(7) Insurance :" & ds.Tables(0).Rows(0).ItemArray(10).ToString & " </td></tr>")

                f1.WriteLine("<tr>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(3) Excise Duty :" & ds.Tables(0).Rows(0).ItemArray(6).ToString & " </td>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(8) Despatch Instruction :" & ds.Tables(0).Rows(0).ItemArray(11).ToString & " </td></tr>")

                f1.WriteLine("<tr>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(4) CST/VAT :" & ds.Tables(0).Rows(0).ItemArray(7).ToString & " </td>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(9) The Above Prices are :" & ds.Tables(0).Rows(0).ItemArray(12).ToString & " </td></tr>")

                f1.WriteLine("<tr>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(5) Freight:" & ds.Tables(0).Rows(0).ItemArray(8).ToString & "</td>")
                f1.WriteLine("<td class =""lblHead""  align =""left"" style="" height: 8px; width: 317px;"">" & "(10) Other :" & ds.Tables(0).Rows(0).ItemArray(13).ToString & "</td></tr>")
            End If

            ' The whole terms block counts as one line.
            lctr = lctr + 1
            Pline = Pline + 1
            f1.WriteLine("</table>")
            f1.WriteLine("<table style=""width: 635px; border-Top: black thin Solid"">")
            lctr = lctr + 1
            Pline = Pline + 1
            f1.WriteLine("<tr>")
            ' This fixed text and the three numbered conditions below are the same for every
            ' order.
            f1.WriteLine("<td class =""lblHead""  style="" height: 8px;"">" & "* Specific Instractions : Exc. Gate Pass To Be Provided.</td></tr>")
            f1.WriteLine("<tr>")
            f1.WriteLine("<td class =""lblHead""  style="" height: 8px;"">" & "<b>Terms &amp; Condition</b></td></tr>")
            f1.WriteLine("<tr>")
            f1.WriteLine("<td class =""tm""  style="" height: 8px;"">" & "(1) Unless specified otherwise mentioned above includes Packing, Insurance, Freight, Sales Tax, Excise Duty, Erraction & Commissioning charge etc.</td></tr>")
            f1.WriteLine("<tr>")
            f1.WriteLine("<td class =""tm""  style="" height: 8px;"">" & "(2) Transporter Copy of invoice is required for excisable goods.</td></tr>")
            f1.WriteLine("<tr>")
            f1.WriteLine("<td class =""tm""  style="" height: 8px;"">" & "(3) Materials supplied should be guaranteed for minimum 12 Months and shall be subject to approval at our works.</td></tr>")
            f1.WriteLine("<tr>")
            ' The fourth condition changes its registration wording and deduction percentage with
            ' IsGSTReg.
            If IsGSTReg = True Then

                f1.WriteLine("<td class =""tm""  style="" height: 8px;"">" & "(4) Without GST registration 18% shall be deducted from bill value.</td></tr>")
            Else
                f1.WriteLine("<td class =""tm""  style="" height: 8px;"">" & "(4) Without sales tax registration 10% shall be deducted from bill value.</td></tr>")
            End If
            lctr = lctr + 1
            Pline = Pline + 1
            f1.WriteLine("</table>")
            lctr = lctr + 1
            Pline = Pline + 1
            f1.WriteLine("<table style=""width: 635px"">")
            lctr = lctr + 1
            Pline = Pline + 1
            ' This cell is left open for the layout 0 note, and the next row starts straight after
            ' it.
            f1.WriteLine("<tr><td class =""lblHead""  style=""width: 635px; border-top:black thin solid;font-weight:bold"">")
            ' With layout 0 the page shows the e-mail, approval date, this note and the print-out
            ' time. With layout 1 it shows the city and "Checked By" instead.
            If layout = 0 Then
                f1.WriteLine("This is a computer generated printout, Hence no require specimen Signature.")
            End If
            f1.WriteLine("<tr><td class =""lblHead""  style=""width: 635px; "">" & "&nbsp;" & "</td></tr>")
            ' The signature row puts Prepared By on the left and Authorised Sign. on the right,
            ' separated by spaces. The middle block holds spaces in layout 0 and "Checked By" in
            ' layout 1.
            f1.WriteLine("<tr><td class =""lblHead""  style="" height: 18px; border-bottom:black thin solid;width: 635px;"">" & "&nbsp; &nbsp; &nbsp; &nbsp; (Prepared By) &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
            f1.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
            If layout = 0 Then
                f1.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
            Else
                f1.WriteLine("(Checked By)")

            End If
            f1.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
            f1.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp;&nbsp; (Authorised Sign.)</td> </tr>")

            ' Only layout values 0 and 1 write the closing tags.
            If layout = 0 Then
                ' ServerDateTime is written as it stands, with no formatting here.
                f1.WriteLine("</table><Center>Print-Out Date Time : " & ServerDateTime & "</Center></body></html>")
            End If

            If layout = 1 Then
                f1.WriteLine("</table><Center></Center></body></html>")
            End If


            ' The writer is closed, which flushes it, before the path is handed over, so the whole
            ' file is written before FrmBrowser is shown.
            f1.Close()


            ' The file path is stored in iERepoFileName before FrmBrowser is shown.
            iERepoFileName = "C:\Temp1\PurchaseOrder1.html"
            FrmBrowser.Show()

            Exit Sub

        Catch ex As Exception
            ' f1 is still Nothing if the exception came before the file was created. The inner Try
            ' absorbs the error from Close in that case, so the message below is still shown.
            Try
                f1.Close()
            Catch ex1 As Exception

            End Try
            MsgBox(ex.ToString)
        Finally
            ' Runs after the normal end, after both early Exit Sub paths and after the Catch, so
            ' cn is closed on every exit from the method.
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub
#End Region
End Class
End Namespace
