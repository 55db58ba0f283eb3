' Builds a text print-out of one indent for the current branch and passes it to an external
' printing program. The indent number comes from txtcodeno. PrintPeview first reads the company
' header, the indent master row and its item lines into the form's datasets. It then writes every
' print line, printer control codes included, into the string array strIgpn. Two counters move
' together: lineNo indexes the array across the whole document, and Pline, which is not a local,
' counts lines on the current page and triggers a page break at 28.
#Region "Imports"
Imports System.Data.SqlClient
Imports System.IO
Imports System.Data.OleDb
Imports KS002
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility
#End Region


Namespace Inventory
Partial Public Class Frm_Indent
    Inherits System.Windows.Forms.Form

#Region "Declaration"

#End Region


    Sub PrintPeview()
        Try
            ' lineNo only grows until the end. Pline is the position on the printed page and is
            ' pulled back at each page break.
            Dim lineNo, Npage, I, TotalLines As Integer
            Dim TotalPage As Integer
            Dim RemainPage As String
            Dim strIgpn() As String
            Dim CSubTotQty, TotalQty As Double
            Dim wholePages As String
            Dim pointPos, Bline As Integer
            lineNo = 0
            ' Pline is zeroed here and again at the end, so a previous call's page position does
            ' not carry into this one.
            Pline = 0
            Npage = 1
            TotalLines = MaxLine
            ' This first size is replaced once the item count is known.
            ReDim strIgpn(TotalLines)
            adp = New SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@CmpNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@CmpNo", branchno)
            ' Reset drops the tables from the previous print so that Tables(0) holds this query's
            ' result. dsetM and dset are cleared the same way.
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")

            ' Only master rows flagged IsEditDel = 'C' are read. The inner joins drop the row when
            ' its department or employee is not found, and then Rows(0) below throws into the
            ' catch.
            adp = New SqlClient.SqlDataAdapter("SELECT dbo.TrnIndent.Series, dbo.TrnIndent.CdIndNo, dbo.TrnIndent.IndDate, dbo.MstGen.Name, dbo.MstEmp.empnm, " & _
                                        "dbo.TrnIndent.Remk FROM dbo.TrnIndent INNER JOIN dbo.MstGen ON dbo.TrnIndent.CdDept = dbo.MstGen.MstID INNER JOIN " & _
                                        "dbo.MstEmp ON dbo.TrnIndent.IndBy = dbo.MstEmp.empid " & _
                                        "WHERE (dbo.MstGen.MstName = 'DEPARTMENT') AND (dbo.TrnIndent.EntNo = @EntNo) " & _
                                        "AND (dbo.TrnIndent.Branchno = @Branchno) AND (dbo.TrnIndent.IsEditDel = 'C')", cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno)
            dsetM.Reset()
            adp.Fill(dsetM, "MstInd")

            ' Lines come in AutoNo order, so they print in entry order. The inner joins leave out
            ' any item whose purchase unit or product group has no matching MstGen row.
            adp = New SqlClient.SqlDataAdapter("SELECT dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.MstGen.Name, dbo.TrnIndentL.IQty, dbo.TrnIndentL.Days, " & _
                                        "dbo.TrnIndentL.ReqDate, dbo.MstItm.Unit,MstGen_1.Det2Eng FROM dbo.TrnIndent INNER JOIN " & _
                                        "dbo.TrnIndentL ON dbo.TrnIndent.EntNo = dbo.TrnIndentL.EntNo INNER JOIN dbo.MstItm ON dbo.TrnIndentL.CdItem = dbo.MstItm.CdItem INNER JOIN " & _
                                        "dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN dbo.MstGen MstGen_1 ON dbo.MstItm.ItPGrCd = MstGen_1.MstID " & _
                                        "WHERE dbo.MstGen.MstName = 'UNIT' AND dbo.TrnIndent.EntNo = @EntNo AND dbo.TrnIndent.IsEditDel = 'C' AND dbo.TrnIndent.Branchno = @Branchno " & _
                                        "AND MstGen_1.MstName = 'PRODUCT GROUP' Order by dbo.TrnIndentL.AutoNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno)
            dset.Reset()
            adp.Fill(dset, "IndDet")
            ' Only an empty item list gets this message. The method returns before anything is
            ' written, so no file is made and no program is started.
            If dset.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data Found.")
                Exit Sub
            End If
            ' TotalPage holds the item count, not a page count. The loop does not use it to place
            ' page breaks.
            TotalPage = dset.Tables(0).Rows.Count
            ' RemainPage holds the quotient as text. With MaxLine 60 and 45 items, (45 + 60) / 60
            ' gives "1.75", so wholePages is "1" and the array gets 60 + 45 + 2 * 5 = 115 slots. A
            ' whole quotient such as "2" has no point, so the full text is taken.
            RemainPage = (dset.Tables(0).Rows.Count + TotalLines) / MaxLine
            If RemainPage > 1 Then
                pointPos = InStr(RemainPage, ".")
                If pointPos = 0 Then pointPos = Len(RemainPage) + 1
                wholePages = Mid(RemainPage, 1, pointPos - 1)
                ReDim strIgpn(TotalLines + dset.Tables(0).Rows.Count + (CInt(wholePages) + 1) * 5)
            Else
                ReDim strIgpn(TotalLines + dset.Tables(0).Rows.Count)
            End If
            strIgpn(lineNo) = ""
            lineNo = lineNo + 1
            Pline = Pline + 1

            ' The company name's length picks the print width. Up to 40 characters it is centred
            ' in 40 columns, and up to 48 in 48 columns between dchr.C96 and dchr.C80. Anything
            ' longer is centred in 80 columns.
            If dsCname.Tables(0).Rows(0).ItemArray(0).ToString().Length <= 40 Then
                strIgpn(lineNo) = dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 40), 40) & dchr.BBoff
            ElseIf dsCname.Tables(0).Rows(0).ItemArray(0).ToString().Length <= 48 Then
                strIgpn(lineNo) = dchr.C96 & dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 48), 48) & dchr.BBoff & dchr.C80
            Else
                strIgpn(lineNo) = dchr.Bon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 80), 80) & dchr.Boff
            End If
            lineNo = lineNo + 1
            Pline = Pline + 1
            strIgpn(lineNo) = ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(1), 80), 80)
            lineNo = lineNo + 1
            Pline = Pline + 1
            strIgpn(lineNo) = ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(2), 80), 80)
            lineNo = lineNo + 1
            Pline = Pline + 1
            strIgpn(lineNo) = "Print-Out Date Time : " & ks002Lib.TxtL(ServerDateTime, 30) & ""
            lineNo = lineNo + 1
            Pline = Pline + 1
            strIgpn(lineNo) = ""
            lineNo = lineNo + 1
            Pline = Pline + 1
            ' These are ESC/P underline and emphasised on/off codes around the title. They are
            ' kept out of the width used to centre the title.
            strIgpn(lineNo) = Space((80 - Len("Indent")) \ 2) + Chr(27) + "-1" + Chr(27) + "EIndent" + Chr(27) + "F" + Chr(27) + "-0"
            lineNo = lineNo + 1
            Pline = Pline + 1
            strIgpn(lineNo) = ""
            lineNo = lineNo + 1
            Pline = Pline + 1
            strIgpn(lineNo) = "------------------------------------------------------------------------------"
            lineNo = lineNo + 1
            Pline = Pline + 1
            strIgpn(lineNo) = "Indent No    : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(0) + "-" + dsetM.Tables(0).Rows(0).ItemArray(1).ToString, 32)
            lineNo = lineNo + 1
            Pline = Pline + 1
            strIgpn(lineNo) = "Indent Date  : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(2), 32) & "                               "
            lineNo = lineNo + 1
            Pline = Pline + 1
            strIgpn(lineNo) = "Depatrment   : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(3), 32)
            lineNo = lineNo + 1
            Pline = Pline + 1
            ' dchr.Con opens the item table on each page. The matching dchr.Coff is sent at each
            ' page break and after the last row.
            strIgpn(lineNo) = dchr.Con & "-----------------------------------------------------------------------------------------------------------------------------------"
            lineNo = lineNo + 1
            Pline = Pline + 1
            strIgpn(lineNo) = "#   ItemNo       ItemName                                   Unit  UnitQty   Pur.Unit   Pur.Ind.Qty        Day          Req.Date"
            lineNo = lineNo + 1
            Pline = Pline + 1
            strIgpn(lineNo) = "-----------------------------------------------------------------------------------------------------------------------------------"
            lineNo = lineNo + 1
            ' After these 15 heading lines Pline is 15, so rows fill page positions 15 to 27 and
            ' the first page takes 13 items.
            Pline = Pline + 1
            CSubTotQty = 0
            TotalQty = 0
            For I = 0 To dset.Tables(0).Rows.Count - 1
                ' A row starts a new page once Pline has reached 28. Each break writes nine extra
                ' lines, so the array grows by nine slots first.
                If Pline >= 28 Then
                    ReDim Preserve strIgpn(UBound(strIgpn) + 9)
                    ' Closes the page with a rule, the page number, "Contd...", dchr.Coff and a
                    ' form feed.
                    strIgpn(lineNo) = "-----------------------------------------------------------------------------------------------------------------------------------" & Str(Npage) & " Contd..." & dchr.Coff & vbFormFeed
                    lineNo = lineNo + 1
                    Pline = Pline + 1
                    Npage = Npage + 1
                    strIgpn(lineNo) = ks002Lib.TxtR("Print-Out Date Time : " & ServerDateTime, 50)
                    lineNo = lineNo + 1
                    Pline = Pline + 1

                    ' The index advances without writing, which leaves a Nothing slot that
                    ' File.WriteAllLines writes as an empty line. Pline is then set to 9, the
                    ' count the first page reaches before the indent number. After the six heading
                    ' lines it is 15 again, so each continuation page also takes 13 items.
                    lineNo = lineNo + 1
                    Pline = 9
                    strIgpn(lineNo) = "Indent No    : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(0) + "-" + dsetM.Tables(0).Rows(0).ItemArray(1).ToString, 32)
                    lineNo = lineNo + 1
                    Pline = Pline + 1
                    strIgpn(lineNo) = "Indent Date  : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(2), 32) & "                               "
                    lineNo = lineNo + 1
                    Pline = Pline + 1
                    strIgpn(lineNo) = "Depatrment   : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(3), 32)
                    lineNo = lineNo + 1
                    Pline = Pline + 1
                    strIgpn(lineNo) = dchr.Con & "-----------------------------------------------------------------------------------------------------------------------------------"
                    lineNo = lineNo + 1
                    Pline = Pline + 1
                    strIgpn(lineNo) = "#   ItemNo       ItemName                                   Unit  UnitQty   Pur.Unit   Pur.Ind.Qty        Day          Req.Date"
                    lineNo = lineNo + 1
                    Pline = Pline + 1
                    strIgpn(lineNo) = "-----------------------------------------------------------------------------------------------------------------------------------"
                    lineNo = lineNo + 1
                    Pline = Pline + 1
                    ' UnitQty is IQty as it stands when the purchase unit name equals the item
                    ' unit. Otherwise it is IQty divided by the product group's Det2Eng, so IQty
                    ' 24 with Det2Eng 12 prints 2.00.
                    If dset.Tables(0).Rows(I).ItemArray(2) = dset.Tables(0).Rows(I).ItemArray(6) Then
                        CSubTotQty = dset.Tables(0).Rows(I).ItemArray(3)
                    Else
                        CSubTotQty = Val(dset.Tables(0).Rows(I).ItemArray(3)) / Val(dset.Tables(0).Rows(I).ItemArray(7))
                    End If
                    ' This row layout is repeated in the Else branch, so any column change must be
                    ' made in both places. The widths are 4 for the serial, 10 for the item
                    ' number, 42 for the name, 5 for the unit, 8 for UnitQty, 7 for the purchase
                    ' unit, 14 for IQty, 12 for days and 18 for the dd/MM/yyyy date.
                    strIgpn(lineNo) = "" & ks002Lib.TxtL(I + 1, 4) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(I).ItemArray(0).ToString(), 10) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(I).ItemArray(1).ToString(), 42) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(I).ItemArray(6).ToString(), 5) & " " & ks002Lib.TxtR(VB6.Format(Val(CSubTotQty), "0.00"), 8) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(I).ItemArray(2), 7) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(I).ItemArray(3), 14) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(I).ItemArray(4).ToString(), 12) & " " & ks002Lib.TxtR(Format(dset.Tables(0).Rows(I).ItemArray(5), "dd/MM/yyyy"), 18)
                    lineNo = lineNo + 1
                    Pline = Pline + 1
                Else
                    If dset.Tables(0).Rows(I).ItemArray(2) = dset.Tables(0).Rows(I).ItemArray(6) Then
                        CSubTotQty = dset.Tables(0).Rows(I).ItemArray(3)
                    Else
                        CSubTotQty = Val(dset.Tables(0).Rows(I).ItemArray(3)) / Val(dset.Tables(0).Rows(I).ItemArray(7))
                    End If
                    strIgpn(lineNo) = "" & ks002Lib.TxtL(I + 1, 4) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(I).ItemArray(0).ToString(), 10) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(I).ItemArray(1).ToString(), 42) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(I).ItemArray(6).ToString(), 5) & " " & ks002Lib.TxtR(VB6.Format(Val(CSubTotQty), "0.00"), 8) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(I).ItemArray(2), 7) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(I).ItemArray(3), 14) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(I).ItemArray(4).ToString(), 12) & " " & ks002Lib.TxtR(Format(dset.Tables(0).Rows(I).ItemArray(5), "dd/MM/yyyy"), 18)
                    lineNo = lineNo + 1
                    Pline = Pline + 1
                End If


            Next

            ' Pads the last page with blank lines up to position 28 so the footer always prints at
            ' the same place. With Pline at 20 the loop runs for 20 to 28 and adds nine blanks.
            ' The bounds are read once, so the increments inside do not shorten the loop.
            If Pline < 28 Then
                For Bline = Pline To 28
                    strIgpn(lineNo) = ""
                    lineNo = lineNo + 1
                    Pline = Pline + 1
                Next
            End If
            strIgpn(lineNo) = "-----------------------------------------------------------------------------------------------------------------------------------" & dchr.Coff
            lineNo = lineNo + 1
            Pline = Pline + 1
            strIgpn(lineNo) = "Remarks   :  " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(5), 32)
            lineNo = lineNo + 1
            Pline = Pline + 1
            strIgpn(lineNo) = "Note   :  "
            lineNo = lineNo + 1
            Pline = Pline + 1
            strIgpn(lineNo) = ""
            lineNo = lineNo + 1
            Pline = Pline + 1
            strIgpn(lineNo) = ""
            lineNo = lineNo + 1
            Pline = Pline + 1
            ' The final form feed ejects the last page.
            strIgpn(lineNo) = "Indent By :  " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(4), 32) & "         Authorised Sign:" & vbFormFeed
            lineNo = 0
            Pline = 0

            ' Both branches leave the file holding all of strIgpn and replace any earlier print.
            ' Any slots never filled come out as trailing empty lines. The C:\Temp1 folder must
            ' already exist, or the write throws into the catch.
            If File.Exists("C:\Temp1\Indent.txt") Then
                File.WriteAllLines("C:\Temp1\Indent.txt", strIgpn)
            Else
                Dim Fs As New StreamWriter("C:\Temp1\Indent.txt")
                Fs.Close()
                File.WriteAllLines("C:\Temp1\Indent.txt", strIgpn)
            End If

            ' The path and ",,,0" are passed as one argument string. Process.Start returns without
            ' waiting for the program to finish.
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\Indent.txt,,,0")


        Catch ex As Exception
            ' Any failure, including a missing company or master row, is shown as the full
            ' exception text, and none of the later steps run.
            MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
