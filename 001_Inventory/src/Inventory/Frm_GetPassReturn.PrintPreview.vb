' Builds a text printout of one gate-pass return and hands it to an external program. It reads the
' company header, the gate-pass header and the item lines into three datasets, then lays them out
' as fixed-width lines in a string array. The array is written to a text file, and that file's
' path is passed to a helper executable. The field Pline counts lines on the current page across
' the method, and every 26 lines it starts a new page with a form feed and a repeated header. The
' method resets BItem and Pline at the end so the next call starts from the top.
Imports ADODB
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility


Namespace Inventory
Partial Public Class Frm_GetPassReturn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A layout of 0 takes the page length from MaxLine and 1 takes 80; any other value leaves
    ''' MLine at 0, so the array is sized from the item count alone.
    ''' </summary>
    Public Sub printpreview(ByVal layout As Integer)
        Try
            ' This must run before the header is built because it fills ServerDateTime, which the
            ' print-out date line uses.
            Call ServerDate()
            Dim Str() As String
            Dim BItem As Integer = 0
            Dim MLine As Integer
            If layout = 0 Then
                MLine = MaxLine
            ElseIf layout = 1 Then
                MLine = 80
            End If
            ReDim Str(MLine)
            adp = New SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@CmpNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@CmpNo", If(branchno, ""))
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")
            ' Only the header row with IsEditDel 'C' for the current branch is read. Address2 is
            ' joined with the city inside SQL, so the printed second address line already includes
            ' the city.
            adp = New SqlDataAdapter("SELECT dbo.TrnGPR.Series, dbo.TrnGPR.GPNo, dbo.TrnGPR.GPDt, dbo.MstLedger.LedNmE, dbo.MstLedger.Address1, dbo.MstLedger.Address2 +', '+ mstledger.city as Address2, dbo.TrnGPR.Purpose, dbo.TrnGPR.VehicleNo,TrnGPR.Remrks,TrnGPR.DirectIC " & _
            "FROM dbo.TrnGPR INNER JOIN dbo.MstLedger ON dbo.TrnGPR.CdPartyNm = dbo.MstLedger.CdLed WHERE dbo.TrnGPR.EntNo = @EntNo AND dbo.TrnGPR.IsEditDel = 'C' AND dbo.TrnGPR.branchno = @BranchNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtgatecode.Text)
            adp.SelectCommand.Parameters.AddWithValue("@BranchNo", If(branchno, ""))
            ds.Reset()
            adp.Fill(ds, "TrnGPR")
            adp = New SqlDataAdapter("SELECT dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.TrnGPRL.Unit, dbo.TrnGPRL.Qty FROM dbo.TrnGPR INNER JOIN dbo.TrnGPRL ON dbo.TrnGPR.EntNo = dbo.TrnGPRL.EntNo INNER JOIN dbo.MstItm ON dbo.TrnGPRL.CdItem = dbo.MstItm.CdItem WHERE (dbo.TrnGPR.EntNo = @EntNo) AND (dbo.TrnGPR.IsEditDel = 'C') AND (dbo.TrnGPR.branchno = @BranchNo)", cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtgatecode.Text)
            adp.SelectCommand.Parameters.AddWithValue("@BranchNo", If(branchno, ""))
            dset.Reset()
            'Retrun Details
            adp.Fill(dset, "TrnGPRL")
            ' With no header row the method stops here, before any file is written.
            If ds.Tables(0).Rows.Count = 0 Then MsgBox("No Data Found.") : Exit Sub


            Dim strtxt As String
            Dim pl1 As String = ""
            Dim pl As String = ""
            ' This estimates how many 60-line pages the output needs so the array can reserve 5
            ' extra lines for each page header. For example, 30 items with MLine 80 gives 110/60 =
            ' 1.83, Fix gives 1, and the array gets 80 + 30 + 2*5 = 120 slots.
            pl1 = dset.Tables(0).Rows.Count + MLine
            pl = (pl1) / 60
            If pl > 1 Then
                strtxt = CStr(Fix(CDbl(pl)))
                ReDim Str(MLine + dset.Tables(0).Rows.Count + (CInt(strtxt) + 1) * 5)
            Else
                strtxt = ""
                ReDim Str(MLine + dset.Tables(0).Rows.Count)
            End If
            Pline = 0
            ' Slot 0 stays blank, so the printout starts with an empty line.
            Str(BItem) = ""
            BItem = BItem + 1
            Pline = Pline + 1
            'STORE NAME
            If dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 40 Then
                Str(BItem) = (dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 40), 40) & dchr.BBoff)
            ElseIf dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 48 Then
                Str(BItem) = (dchr.C96 & dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 48), 48) & dchr.BBoff & dchr.C80)
            Else
                Str(BItem) = (dchr.Bon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 80), 80) & dchr.Boff)
            End If
            BItem = BItem + 1
            Pline = Pline + 1
            ' Pline is raised twice here although only one line is stored, so each address line
            ' counts as two toward the 26-line page limit.
            Pline = Pline + 1
            Str(BItem) = (ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(1), 80), 80))

            BItem = BItem + 1
            Pline = Pline + 1
            Pline = Pline + 1
            Str(BItem) = (ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(2), 80), 80))
            BItem = BItem + 1
            Pline = Pline + 1
            Str(BItem) = ("Print-Out Date Time : " & ks002Lib.TxtL(ServerDateTime, 30) & "")
            BItem = BItem + 1
            Pline = Pline + 1
            Str(BItem) = "--------------------------------------------------------------------------------"
            BItem = BItem + 1
            Pline = Pline + 1
            Str(BItem) = ("                      " & dchr.UnLOn & dchr.BBon & "GatePass " & cmbgatepass.Text & dchr.BBoff & dchr.UnLoff)
            BItem = BItem + 1
            Pline = Pline + 1
            Str(BItem) = "--------------------------------------------------------------------------------"
            BItem = BItem + 1
            Pline = Pline + 1
            Str(BItem) = ks002Lib.TxtL("Party Name : " + ds.Tables(0).Rows(0).ItemArray(3), 55) & "GatePassNo. : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString
            BItem = BItem + 1
            Pline = Pline + 1
            Str(BItem) = ks002Lib.TxtL("Address    : " + ds.Tables(0).Rows(0).ItemArray(4), 55) & "Date        : " & Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
            BItem = BItem + 1
            Pline = Pline + 1

            'ADDRESS2
            If ds.Tables(0).Rows(0).ItemArray(5).ToString = "" Or ds.Tables(0).Rows(0).ItemArray(4).ToString = "" Then

            Else
                Str(BItem) = Space(7) & ks002Lib.TxtR(ds.Tables(0).Rows(0).ItemArray(5).ToString, ds.Tables(0).Rows(0)(5).ToString.Trim.Length)
                BItem = BItem + 1
                Pline = Pline + 1
            End If
            Dim directIcCode As String
            Dim directIcText As String
            directIcCode = ds.Tables(0).Rows(0).ItemArray(9).ToString
            directIcText = ""
            ' Any DirectIC code other than D, IC or IS leaves the type text blank.
            If directIcCode = "D" Then
                directIcText = "Direct"
            ElseIf directIcCode = "IC" Then
                directIcText = "Inspection Clearance"
            ElseIf directIcCode = "IS" Then
                directIcText = "Issue"
            End If
            Str(BItem) = (ks002Lib.TxtL("G.P.Type   : " & directIcText, 55)) & "Vehicle No. : " & ds.Tables(0).Rows(0).ItemArray(7).ToString
            BItem = BItem + 1
            Pline = Pline + 1
            Str(BItem) = "--------------------------------------------------------------------------------"
            BItem = BItem + 1
            Pline = Pline + 1
            Str(BItem) = ("Sr   ItemNo     ItemName                                    Unit           Qty")
            BItem = BItem + 1
            Pline = Pline + 1
            Str(BItem) = "--------------------------------------------------------------------------------"
            BItem = BItem + 1
            Pline = Pline + 1
            ' Each item row has fixed widths: serial 4, item number 10, name 42, unit
            ' right-aligned 5 and quantity right-aligned 13, with the quantity formatted to two
            ' decimals. Together with the separating spaces this matches the column heading above.
            For I As Integer = 0 To dset.Tables(0).Rows.Count - 1
                ' Once 26 lines are on the page, the array grows by 31 slots. The current item is
                ' then written with a form feed (&HC) so the printer ejects the page after it, and
                ' Pline restarts at 0 for the five repeated header lines that follow.
                If Pline >= 26 Then
                    ReDim Preserve Str(UBound(Str) + 26 + 5)
                    Str(BItem) = (ks002Lib.TxtL(I + 1, 4) + " " + ks002Lib.TxtL(dset.Tables(0).Rows(I).ItemArray(0), 10) + " " + ks002Lib.TxtL(dset.Tables(0).Rows(I).ItemArray(1), 42) + " " + ks002Lib.TxtR(dset.Tables(0).Rows(I).ItemArray(2), 5) + " " + ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(I).ItemArray(3).ToString, "0.00"), 13) + ChrW(&HC))
                    BItem = BItem + 1
                    Pline = 0
                    Str(BItem) = ks002Lib.TxtL("Party Name : " + ds.Tables(0).Rows(0).ItemArray(3), 55) & "GatePassNo. : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString
                    BItem = BItem + 1
                    Pline = Pline + 1
                    Str(BItem) = ks002Lib.TxtL("Address    : " + ds.Tables(0).Rows(0).ItemArray(4), 55) & "Date : " & Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
                    BItem = BItem + 1
                    Pline = Pline + 1
                    Str(BItem) = "--------------------------------------------------------------------------------"
                    BItem = BItem + 1
                    Pline = Pline + 1
                    Str(BItem) = ("Sr   ItemNo     ItemName                                    Unit           Qty")
                    BItem = BItem + 1
                    Pline = Pline + 1
                    Str(BItem) = "--------------------------------------------------------------------------------"
                    BItem = BItem + 1
                    Pline = Pline + 1
                Else
                    Str(BItem) = (ks002Lib.TxtL(I + 1, 4) + " " + ks002Lib.TxtL(dset.Tables(0).Rows(I).ItemArray(0), 10) + " " + ks002Lib.TxtL(dset.Tables(0).Rows(I).ItemArray(1), 42) + " " + ks002Lib.TxtR(dset.Tables(0).Rows(I).ItemArray(2), 5) + " " + ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(I).ItemArray(3).ToString, "0.00"), 13))
                    BItem = BItem + 1
                    Pline = Pline + 1
                End If
            Next
            If Pline < 26 Then
                For K As Integer = Pline To 26
                    Str(BItem) = ("")
                    BItem = BItem + 1
                    Pline = Pline + 1
                Next
            End If
            Str(BItem) = "--------------------------------------------------------------------------------"
            BItem = BItem + 1
            Pline = Pline + 1
            ' Line breaks in the remarks are replaced with spaces so they print on one line, and
            ' TxtL limits the line to 55 columns.
            Str(BItem) = ks002Lib.TxtL("Remarks       : " & (Replace(ds.Tables(0).Rows(0).ItemArray(8).ToString, vbCrLf, " ")), 55)
            BItem = BItem + 1
            Pline = Pline + 1
            Str(BItem) = ks002Lib.TxtL("Purpose       : " & (ds.Tables(0).Rows(0).ItemArray(6).ToString), 55)
            BItem = BItem + 1
            Pline = Pline + 1
            Str(BItem) = ("")
            BItem = BItem + 1
            Pline = Pline + 1
            Str(BItem) = ("")
            BItem = BItem + 1
            Pline = Pline + 1
            Str(BItem) = ("")
            BItem = BItem + 1
            Pline = Pline + 1
            Str(BItem) = ("Prepaired By          Received By         Security          Authorised Signature")
            BItem = BItem + 1
            Pline = Pline + 1
            Str(BItem) = ("")
            ' BItem and Pline are reset because Pline is shared state outside this method and the
            ' next preview counts from zero.
            BItem = 0
            Pline = 0
            If File.Exists("C:\Temp1\GTPASS.txt") Then
                ' WriteAllLines replaces the whole file and writes every array slot. Slots that
                ' were reserved but never filled come out as empty lines at the end.
                File.WriteAllLines("C:\Temp1\GTPASS.txt", Str)
            Else
                ' When the file is missing, it is first created empty with a StreamWriter that is
                ' closed at once, and then written the same way as above.
                Dim fs As New StreamWriter("C:\Temp1\GTPASS.txt")
                fs.Close()
                File.WriteAllLines("C:\Temp1\GTPASS.txt", Str)
            End If

            ' The text file's path, followed by ",,,0", is passed as one argument string to the
            ' printing executable.
            System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\GTPASS.txt" & ",,,0")

        Catch ex As Exception
            ' Any failure in the queries, the layout or the file I/O is shown to the user as the
            ' full exception text, and nothing is rethrown.
            MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
