' Loads the company row into dsCname and the supplier-joined GRN header into ds, and stops with a
' message if either is empty. It then reads the item lines into dset and builds the page as a list
' of strings in print order. The list goes to disk in a single write, and only after that is the
' printer program started. The form-level adp, ds, dsCname, dset and Pline are overwritten on
' every call.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Print format "2": writes the goods receipt note of the entry in txtcode as a dot-matrix text
    ''' file, C:\Temp1\GRN1.txt (company heading, GRN and bill numbers, party, one line per received
    ''' item, totals), and hands it to dpnt.exe like the other text prints.
    ''' </summary>
    Sub PrintPreview()
        Try
            Dim lines As New List(Of String)
            ' Pline is cleared first, so an exit on missing data leaves it at zero. On success it
            ' ends up holding the number of lines written.
            Pline = 0
            ' The company is chosen by branchno. The header query below passes the same value as
            ' text.
            adp = New SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@CmpNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@CmpNo", branchno)
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")
            ' Only header rows marked 'C' are read, and only row 0 is printed. Its columns are
            ' read by position, 0 Series through 7 PassingAmt, so the select order must stay as it
            ' is.
            adp = New SqlDataAdapter("SELECT TrnGRN.Series, TrnGRN.CdGRNNo, TrnGRN.GRNDt, TrnGRN.BillNo, TrnGRN.BillDt, MstLedger.LedNmE, TrnGRN.TotAmt, TrnGRN.PassingAmt " & _
                "FROM TrnGRN INNER JOIN MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed WHERE TrnGRN.IsEditDel = 'C' AND TrnGRN.Branchno = @Branchno AND TrnGRN.EntNo = @EntNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno.ToString)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcode.Text)
            ds.Reset()
            adp.Fill(ds, "TrnGRN")
            ' The item query runs only after this check. An empty item list still prints, with a
            ' total of 0.00.
            If ds.Tables(0).Rows.Count = 0 OrElse dsCname.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data Found.")
                Exit Sub
            End If
            ' Lines are reached from the GRN line through its inspection to the MIN line, in
            ' AutoNo order. Positions read below are 0 ItemNo, 1 ItemNmE, 2 Unit, 3 RecdQty, 4
            ' Approvedqty and 6 Amount.
            adp = New SqlDataAdapter("SELECT MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, TrnMINL.RecdQty, TrnMINL.Approvedqty, TrnMINL.Rate, TrnMINL.Amount " & _
                "FROM TrnGRNL INNER JOIN TrnInspection ON TrnGRNL.ICENTNo = TrnInspection.EntNo INNER JOIN TrnMINL ON TrnInspection.MinEntNo = TrnMINL.EntNo " & _
                "INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem WHERE TrnGRNL.EntNo = @EntNo AND TrnMINL.IsEditDel = 'C' AND TrnInspection.IsEditDel = 'C' ORDER BY TrnMINL.AutoNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcode.Text)
            dset.Reset()
            adp.Fill(dset, "TrnMINL")

            Dim h As DataRow = ds.Tables(0).Rows(0)
            Dim c As DataRow = dsCname.Tables(0).Rows(0)
            lines.Add("")
            lines.Add(dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(c(0).ToString, 40), 40) & dchr.BBoff)
            lines.Add(ks002Lib.StrCenter(ks002Lib.TxtL(c(1).ToString, 80), 80))
            lines.Add(ks002Lib.StrCenter(ks002Lib.TxtL(c(2).ToString, 80), 80))
            lines.Add("Print-Out Date Time : " & ks002Lib.TxtL(ServerDateTime, 25) & " ( " & UserNm & " )")
            ' The title sits between Chr(27) printer control sequences, one group before the text
            ' and one after it.
            lines.Add(ks002Lib.StrCenter(ks002Lib.TxtL(Chr(27) & "-1" & Chr(27) & "EGOODS RECEIPT NOTE" & Chr(27) & "F" & Chr(27) & "-0", 80), 80))
            lines.Add("")
            lines.Add(ks002Lib.TxtL("GRN No  : " & h(0).ToString & "-" & h(1).ToString, 53) & "Date : " & If(IsDBNull(h(2)), "", Format(h(2), "dd/MM/yyyy")))
            lines.Add(ks002Lib.TxtL("Bill No : " & h(3).ToString, 53) & "Date : " & If(IsDBNull(h(4)), "", Format(h(4), "dd/MM/yyyy")))
            lines.Add("Party   : " & h(5).ToString)
            lines.Add(New String("-"c, 80))
            lines.Add("#   Item No    Item Name                 Unit       Recd Qty   Appr Qty     Amount")
            lines.Add(New String("-"c, 80))
            Dim n As Integer = 0
            Dim total As Double = 0
            For Each r As DataRow In dset.Tables(0).Rows
                n = n + 1
                ' Val reads the Amount text, so a null amount (empty text) adds 0. Amounts 120.5
                ' and 79.5 give Total : 200.00.
                total = total + Val(r(6).ToString)
                ' The widths used here (3, 10, 25 and 6, then 10 for each number, with single
                ' spaces between) must stay in step with the heading text above.
                lines.Add(ks002Lib.TxtL(n, 3) & " " & ks002Lib.TxtL(r(0).ToString, 10) & " " & ks002Lib.TxtL(r(1).ToString, 25) & " " & ks002Lib.TxtL(r(2).ToString, 6) & " " & _
                          ks002Lib.TxtR(VB6.Format(r(3).ToString, "0.000"), 10) & " " & ks002Lib.TxtR(VB6.Format(r(4).ToString, "0.000"), 10) & " " & ks002Lib.TxtR(VB6.Format(r(6).ToString, "0.00"), 10))
            Next
            lines.Add(New String("-"c, 80))
            ' This total comes from the item lines, while Bill Amount prints TotAmt and Passing
            ' Amount prints PassingAmt as stored, so the figures can differ.
            lines.Add(ks002Lib.TxtR("Total : " & VB6.Format(total, "0.00"), 80))
            lines.Add(ks002Lib.TxtR("Bill Amount : " & VB6.Format(h(6).ToString, "0.00"), 80))
            lines.Add(ks002Lib.TxtR("Passing Amount : " & VB6.Format(h(7).ToString, "0.00"), 80))
            lines.Add("")
            lines.Add(ks002Lib.TxtL("Prepared By", 27) & ks002Lib.TxtL("Checked By", 27) & "Authorised Signatory")
            Pline = lines.Count
            ' WriteAllLines creates or overwrites the file. A missing C:\Temp1 folder throws and
            ' ends in the Catch.
            System.IO.File.WriteAllLines("C:\Temp1\GRN1.txt", lines.ToArray())
            ' Process.Start returns without waiting for dpnt.exe. The file is already complete at
            ' this point.
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\GRN1.txt,,,0")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, MsgTitle)
        End Try
    End Sub
End Class
End Namespace
