' Builds a text printout of one stock-issue voucher and passes it to an external program for
' printing. PrintPreview reads the company header, the issue type and the issue header for
' issuecd, then the issue lines into class-level datasets. It writes fixed-width lines into a
' string array, tracking the page position in the shared Pline field. The array is saved to
' C:\Temp1\Issue Detail.txt and C:\Temp1\dpnt.exe is started on it. Any exception along the way is
' caught and shown in a message box.
#Region "Imports"
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports KS002
Imports System.IO
Imports System.Text
Imports Microsoft.Office.Interop
#End Region
Namespace Inventory
Partial Public Class Frm_Issue
    Inherits System.Windows.Forms.Form

#Region "PrintPreview"
    ''' <summary>
    ''' Reads the class-level issuecd, branchno, ServerDateTime and MaxLine, and uses the
    ''' class-level cn, cmd, dr, adp, sql and datasets. It leaves count at 0 and Pline at 0 when
    ''' output is produced.
    ''' </summary>
    Public Sub PrintPreview()
        Try
            Dim strs() As String
            Dim i As Integer
            Dim IssueDt As String
            Dim pg As Integer
            Dim count As Integer = 0
            Pline = 0
            pg = 1
            ' cnt is a fixed allowance of 34 array slots for header, footer and padding lines. It
            ' is added to the item row count when the array is sized.
            Dim cnt As Integer = 34
            ReDim strs(cnt)
            ' Company details for the current branch end up in dsCname. Row 0 must exist, because
            ' the header reads it without checking.
            adp = New SqlClient.SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@CmpNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@CmpNo", branchno & "")
            ' Reset clears tables from a previous call so Tables(0) is this call's result.
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")
            Dim isstype As String
            isstype = ""
            ' The issue type chooses which header query runs, and so the column positions read
            ' from ds later on.
            sql = "SELECT IssueTyp FROM TrnIssue WHERE EntNo = @EntNo"
            ' Closing first means Open cannot fail on a connection left open by earlier code.
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@EntNo", issuecd.ToString)
            dr = cmd.ExecuteReader
            ' If no TrnIssue row matches, isstype stays empty and none of the four query branches
            ' below is taken.
            If dr.Read Then
                isstype = dr.GetString(0)
            End If
            cn.Close()
            ' MACH columns in ds are: 3 machine id, 4 machine name, 5 slip, 6 issued by, 7 issued
            ' to, 8 remarks. The machine is found by rebuilding TrnEQP's Series-DocNo text and
            ' comparing it with TrnIssue.MachineId.
            If isstype = "MACH" Then
                sql = "SELECT TrnIssue.EntNo, TrnIssue.Series + '-' + LTRIM(STR(TrnIssue.CdIssueNo)) AS IssueNo, TrnIssue.IssueDt, TrnIssue.MachineId, " & _
                "MstItm.ItemNmE AS MachName, TrnIssue.SlipNo, MstEmp.empnm AS Issueby, " & _
                "MstEmp_1.empnm AS Issueto, TrnIssue.Remks, TrnIssue.IssueTyp FROM TrnIssue INNER JOIN " & _
                "MstGen ON TrnIssue.CdDept = MstGen.MstID INNER JOIN MstEmp ON TrnIssue.IssueBy = MstEmp.empid INNER JOIN " & _
                "MstEmp MstEmp_1 ON TrnIssue.IssuetoCd = MstEmp_1.empid INNER JOIN " & _
                "TrnEQP ON TrnIssue.MachineId = TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) INNER JOIN " & _
                "MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE MstGen.MstName = 'DEPARTMENT' AND TrnIssue.EntNo = @EntNo"
            ElseIf isstype = "DEPT" Then
                ' DEPT has no machine columns, so every later index shifts down by one: 3
                ' department name, 4 slip, 5 issued by, 6 issued to, 7 remarks.
                sql = "SELECT TrnIssue.EntNo, TrnIssue.Series + '-' + LTRIM(STR(TrnIssue.CdIssueNo)) AS IssueNo, TrnIssue.IssueDt, MstGen.Name AS Dept, " & _
               "TrnIssue.SlipNo, MstEmp.empnm AS Issueby, MstEmp_1.empnm AS Issueto, TrnIssue.Remks, TrnIssue.IssueTyp FROM TrnIssue INNER JOIN " & _
               "MstGen ON TrnIssue.CdDept = MstGen.MstID INNER JOIN MstEmp ON TrnIssue.IssueBy = MstEmp.empid INNER JOIN " & _
               "MstEmp MstEmp_1 ON TrnIssue.IssuetoCd = MstEmp_1.empid WHERE MstGen.MstName = 'DEPARTMENT' AND TrnIssue.EntNo = @EntNo"
            ElseIf isstype = "FIGD" Then
                ' FIGD has the same column layout as MACH, with the finished-goods code at 3 and
                ' its item name at 4. The link to TrnFGM uses the same Series-number text match.
                sql = "SELECT TrnIssue.EntNo, TrnIssue.Series + '-' + LTRIM(STR(TrnIssue.CdIssueNo)) AS IssueNo, TrnIssue.IssueDt, TrnIssue.CdFinishGoods, " & _
                "MstItm.ItemNmE AS FGName, TrnIssue.SlipNo, MstEmp.empnm AS IssueBy, " & _
                "MstEmp_1.empnm AS Issueto, TrnIssue.Remks, TrnIssue.IssueTyp FROM TrnIssue INNER JOIN " & _
                "MstGen ON TrnIssue.CdDept = MstGen.MstID INNER JOIN MstEmp ON TrnIssue.IssueBy = MstEmp.empid INNER JOIN " & _
                "MstEmp MstEmp_1 ON TrnIssue.IssuetoCd = MstEmp_1.empid INNER JOIN " & _
                "TrnFGM ON TrnIssue.CdFinishGoods = TrnFGM.Series + '-' + LTRIM(STR(TrnFGM.FGMNo)) INNER JOIN " & _
                "MstItm ON TrnFGM.FGICode = MstItm.CdItem WHERE MstGen.MstName = 'DEPARTMENT' AND TrnIssue.EntNo = @EntNo"
            ElseIf isstype = "GTPS" Then
                ' GTPS skips the department and item joins. Columns are 3 finished-goods code, 4
                ' slip, 5 issued by, 6 issued to, 7 remarks, which match the DEPT positions.
                sql = "SELECT     TrnIssue.EntNo, TrnIssue.Series + '-' + LTRIM(STR(TrnIssue.CdIssueNo)) AS IssueNo, TrnIssue.IssueDt, TrnIssue.CdFinishGoods, " & _
               "TrnIssue.SlipNo,  MstEmp.empnm AS IssueBy, " & _
               "MstEmp_1.empnm AS Issueto, TrnIssue.Remks, TrnIssue.IssueTyp " & _
               " FROM TrnIssue INNER JOIN " & _
               " MstEmp ON TrnIssue.IssueBy = MstEmp.empid INNER JOIN " & _
               " MstEmp MstEmp_1 ON TrnIssue.IssuetoCd = MstEmp_1.empid " & _
               " WHERE  TrnIssue.EntNo = @EntNo"

            End If
            ' For an unmatched type, sql still holds the IssueTyp query, so ds receives that
            ' single-column result.
            adp = New SqlClient.SqlDataAdapter(sql, cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", issuecd.ToString)
            ds.Reset()
            adp.Fill(ds, "TrnIssue")

            ' Groups the sub-issue rows of each item. Column 10 is the total quantity issued and
            ' column 12 (FRate) is the quantity-weighted average rate. For example, sub-lines of 2
            ' at 10 and 3 at 20 give Issue 5, Amt 80 and FRate 16. Only issues with IsEditDel =
            ' 'C' are returned.
            sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, MstGen.Name AS PurUnit, " & _
                  "TrnIssueL.Stock, TrnIssueL.IssueQty, MstGen_1.Name AS Costhead, " & _
                  " TrnIssueL.Amt, MstItm.CdItem, TrnIssueL.Pqty, SUM(TrnSubIssueL.Issue) AS Issue, " & _
                  "SUM(TrnSubIssueL.Issue * TrnSubIssueL.Rate) AS Amt, " & _
                  " SUM(TrnSubIssueL.Issue * TrnSubIssueL.Rate) / SUM(TrnSubIssueL.Issue) AS FRate " & _
                  " FROM TrnIssue INNER JOIN TrnIssueL ON TrnIssue.EntNo = TrnIssueL.EntNo INNER JOIN " & _
                  "MstItm ON TrnIssueL.CdItem = MstItm.CdItem INNER JOIN " & _
                  "MstGen ON MstItm.PurchaseUnit = MstGen.MstID INNER JOIN " & _
                  "MstGen MstGen_1 ON TrnIssueL.CostHead = MstGen_1.MstID INNER JOIN " & _
                  "TrnSubIssueL ON TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnIssueL.CdItem = TrnSubIssueL.CdItem " & _
                  "WHERE MstGen.MstName = 'UNIT' AND TrnIssue.EntNo = @EntNo AND MstItm.Data = 'ITM' AND MstGen_1.MstName = 'COST HEAD' AND " & _
                  " TrnIssue.IsEditDel = 'C' GROUP BY MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, MstGen.Name, TrnIssueL.Stock, " & _
                  "TrnIssueL.IssueQty, MstGen_1.Name, TrnIssueL.Amt, MstItm.CdItem, TrnIssueL.Pqty"

            adp = New SqlClient.SqlDataAdapter(sql, cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", issuecd.ToString)
            dset.Reset()
            adp.Fill(dset, "TrnIssue")

            ' An empty item result produces no file and no print.
            If dset.Tables(0).Rows.Count = 0 Then

                MsgBox("No Data Found.")
            Else


                Dim rcd1, LFED1, [rem] As String

                Dim Rcnt As Integer = dset.Tables(0).Rows.Count

                ' rcd1 and LFED1 are strings, so the number is converted to text here.
                rcd1 = dset.Tables(0).Rows.Count + cnt
                ' The quotient is stored as text, for example "1.6", so the integer part can be
                ' cut out by string position.
                LFED1 = rcd1 / MaxLine
                If LFED1 > 1 Then
                    ' [rem] keeps the digits before the decimal point, or the whole value when
                    ' there is none. For example, with MaxLine 40 and 30 rows, 64/40 gives "1.6"
                    ' and [rem] is "1".
                    [rem] = If(InStr(LFED1, ".") > 0, Mid(LFED1, 1, InStr(LFED1, ".") - 1), LFED1)
                    ' Adds four spare slots per expected page on top of the base lines. In the
                    ' example above, the upper bound becomes 34 + 30 + (1 + 1) * 4 = 72.
                    ReDim strs(cnt + dset.Tables(0).Rows.Count + ((CInt([rem]) + 1) * 4))
                Else
                    ReDim strs(cnt + dset.Tables(0).Rows.Count)
                End If
                strs(count) = ""
                count += 1
                Pline = Pline + 1

                ' The company name width decides the header style. Up to 40 characters are centred
                ' in 40 columns. Up to 48 are centred in 48 columns, wrapped by the dchr.C96 and
                ' dchr.C80 settings. Longer names are cut and centred in 80 columns.
                If dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 40 Then
                    strs(count) = dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 40), 40) & dchr.BBoff
                ElseIf dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 48 Then
                    strs(count) = dchr.C96 & dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 48), 48) & dchr.BBoff & dchr.C80
                Else
                    strs(count) = dchr.Bon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 80), 80) & dchr.Boff
                End If
                count += 1
                Pline = Pline + 1
                ' Pline advances twice for this line while count advances once. From here on,
                ' Pline measures page position, not array slots.
                Pline = Pline + 1
                strs(count) = ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(1), 80), 80)
                count += 1
                Pline = Pline + 1
                Pline = Pline + 1
                strs(count) = ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(2), 80), 80)
                count += 1
                Pline = Pline + 1
                ' The title text is wrapped in Chr(27) escape sequences before being padded and
                ' centred in 80 columns.
                strs(count) = ks002Lib.StrCenter(ks002Lib.TxtL(Chr(27) & "-1" & Chr(27) & "E" & "Material Issue" & Chr(27) & "F" & Chr(27) & "-0", 80), 80)
                count += 1
                Pline = Pline + 1

                strs(count) = ""
                count += 1
                Pline = Pline + 1
                ' A null or empty IssueDt prints as an empty date rather than going through
                ' Format.
                If ds.Tables(0).Rows(0).ItemArray(2).ToString = "" Then
                    IssueDt = ""
                Else
                    IssueDt = Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy")
                End If
                ' Label columns are padded to 53 characters so the right-hand values line up on
                ' every row.
                strs(count) = ks002Lib.TxtL("Issue No       : " & ds.Tables(0).Rows(0).ItemArray(1).ToString, 53) & "Date : " & IssueDt
                count += 1
                Pline = Pline + 1
                ' The slip number is at index 4 for DEPT and GTPS, and at index 5 for MACH and
                ' FIGD, following the column layouts above.
                If isstype = "DEPT" Or isstype = "GTPS" Then
                    strs(count) = ks002Lib.TxtL("Slip No        : " & ds.Tables(0).Rows(0).ItemArray(4).ToString, 53) & _
                     "" & ks002Lib.TxtL(ServerDateTime, 30)
                    count += 1
                    Pline = Pline + 1
                Else
                    strs(count) = ks002Lib.TxtL("Slip No        : " & ds.Tables(0).Rows(0).ItemArray(5).ToString, 53) & _
                     "" & ks002Lib.TxtL(ServerDateTime, 30)
                    count += 1
                    Pline = Pline + 1

                End If
                ' The third header line depends on the type. MACH and FIGD print the code and the
                ' item name, DEPT prints the department, and GTPS prints a fixed gate-pass label.
                If isstype = "MACH" Then
                    strs(count) = ks002Lib.TxtL("Mach No        : " & ds.Tables(0).Rows(0).ItemArray(3).ToString, 53) & _
                    "" & ks002Lib.TxtL(ds.Tables(0).Rows(0).ItemArray(4).ToString, 43)
                    count += 1
                    Pline = Pline + 1
                ElseIf isstype = "DEPT" Then
                    strs(count) = ks002Lib.TxtL("Dept Name      : " & ds.Tables(0).Rows(0).ItemArray(3).ToString, 83)
                    count += 1
                    Pline = Pline + 1
                ElseIf isstype = "FIGD" Then
                    strs(count) = ks002Lib.TxtL("FIGD No        : " & ds.Tables(0).Rows(0).ItemArray(3).ToString, 53) & _
                    "" & ks002Lib.TxtL(ds.Tables(0).Rows(0).ItemArray(4).ToString, 43)
                    count += 1
                    Pline = Pline + 1
                ElseIf isstype = "GTPS" Then
                    strs(count) = ks002Lib.TxtL("Type           : GATE PASS", 53)
                    count += 1
                    Pline = Pline + 1
                End If
                ' The separator starts with dchr.Con. The closing separator later ends with
                ' dchr.Coff.
                strs(count) = dchr.Con & "----------------------------------------------------------------------------------------------------------------------------------------"
                count += 1
                Pline = Pline + 1
                strs(count) = "#   ItemNo      ItemName                                                       Unit        Rate         Qty             CostHead        "
                count += 1
                Pline = Pline + 1
                strs(count) = "----------------------------------------------------------------------------------------------------------------------------------------"
                count += 1
                Pline = Pline + 1
                Dim RwTot As Double = 0
                Dim j As Integer
                ' Each item prints as: serial number (3), item number (11), name (62), unit (6),
                ' average rate (10, right-aligned), quantity (10, right-aligned) and cost head
                ' (20).
                For j = 0 To dset.Tables(0).Rows.Count - 1
                    If Rcnt = j + 1 And Pline >= 26 Then
                        ' The form-feed character Chr(12) ends the page after the page number and
                        ' "Contd...".
                        strs(count) = "----------------------------------------------------------------------------------------------------------------------------------------" & Str(pg) & " Contd..." & dchr.Coff & Chr(12)
                        count += 1
                        Pline = Pline + 1
                        pg = pg + 1
                        ' The second increment skips one array slot, which stays unassigned.
                        count += 1
                        ' Pline restarts at 7 for the new page, before the shorter repeated header
                        ' is written.
                        Pline = 7
                        strs(count) = ks002Lib.TxtL("Issue     No : " & ds.Tables(0).Rows(0).ItemArray(1).ToString, 53) & "Date : " & IssueDt
                        count += 1
                        Pline = Pline + 1
                        strs(count) = dchr.Con & "----------------------------------------------------------------------------------------------------------------------------------------"
                        count += 1
                        Pline = Pline + 1
                        strs(count) = "#   ItemNo      ItemName                                                       Unit        Rate         Qty             CostHead        "
                        count += 1
                        Pline = Pline + 1

                        strs(count) = "----------------------------------------------------------------------------------------------------------------------------------------"
                        count += 1
                        Pline = Pline + 1
                        strs(count) = ks002Lib.TxtL(j + 1, 3) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(j).ItemArray(0), 11) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(j).ItemArray(1), 62) & " " & _
                        ks002Lib.TxtL(dset.Tables(0).Rows(j).ItemArray(2), 6) & " " & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(j).ItemArray(12).ToString(), "0.00"), 10) & " " & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(j).ItemArray(10).ToString(), "0.00"), 10) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(j).ItemArray(6), 20)
                        count += 1
                        Pline = Pline + 1
                    Else

                        ' Same column layout as the continuation branch, without a page break.
                        strs(count) = ks002Lib.TxtL(j + 1, 3) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(j).ItemArray(0), 11) & " " & ks002Lib.TxtL(dset.Tables(0).Rows(j).ItemArray(1), 62) & " " & _
                                      ks002Lib.TxtL(dset.Tables(0).Rows(j).ItemArray(2), 6) & " " & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(j).ItemArray(12).ToString(), "0.00"), 10) & " " & ks002Lib.TxtR(VB6.Format(dset.Tables(0).Rows(j).ItemArray(10).ToString(), "0.00"), 10) & " " & ks002Lib.TxtR(dset.Tables(0).Rows(j).ItemArray(6), 20)
                        count += 1
                        Pline = Pline + 1

                    End If
                Next
                If Pline < 26 Then
                    For i = Pline To 26
                        strs(count) = ""
                        count += 1
                        Pline = Pline + 1
                    Next

                End If
                strs(count) = "----------------------------------------------------------------------------------------------------------------------------------------"
                count += 1
                Pline = Pline + 1
                ' Remarks come from index 8 for MACH and FIGD, and from index 7 for DEPT and GTPS.
                If isstype = "MACH" Then
                    strs(count) = ks002Lib.TxtL("Remarks : " & ds.Tables(0).Rows(0).ItemArray(8).ToString, 83)
                    count += 1
                    Pline = Pline + 1
                ElseIf isstype = "DEPT" Then
                    strs(count) = ks002Lib.TxtL("Remarks : " & ds.Tables(0).Rows(0).ItemArray(7).ToString, 83)
                    count += 1
                    Pline = Pline + 1
                Else
                    If isstype = "FIGD" Then
                        strs(count) = ks002Lib.TxtL("Remarks : " & ds.Tables(0).Rows(0).ItemArray(8).ToString, 83)
                        count += 1
                        Pline = Pline + 1
                    ElseIf isstype = "GTPS" Then
                        strs(count) = ks002Lib.TxtL("Remarks : " & ds.Tables(0).Rows(0).ItemArray(7).ToString, 83)
                        count += 1
                        Pline = Pline + 1

                    End If
                End If
                ' Two blank lines separate the remarks from the issued-by and issued-to line.
                strs(count) = ""
                count += 1
                Pline = Pline + 1
                strs(count) = ""
                count += 1
                Pline = Pline + 1
                ' Issued by and issued to are at 6 and 7 for MACH and FIGD, and at 5 and 6 for
                ' DEPT and GTPS. The issued-by part is padded to 73 characters.
                If isstype = "MACH" Then
                    strs(count) = ks002Lib.TxtL("Issue By : " & ds.Tables(0).Rows(0).ItemArray(6).ToString, 73) & "Issue To : " & ks002Lib.TxtL(ds.Tables(0).Rows(0).ItemArray(7).ToString, 30)
                    count += 1
                    Pline = Pline + 1
                Else
                    If isstype = "DEPT" Then
                        strs(count) = ks002Lib.TxtL("Issue By : " & ds.Tables(0).Rows(0).ItemArray(5).ToString, 73) & "Issue To : " & ks002Lib.TxtL(ds.Tables(0).Rows(0).ItemArray(6).ToString, 30)
                        count += 1
                        Pline = Pline + 1
                    ElseIf isstype = "FIGD" Then
                        strs(count) = ks002Lib.TxtL("Issue By : " & ds.Tables(0).Rows(0).ItemArray(6).ToString, 73) & "Issue To : " & ks002Lib.TxtL(ds.Tables(0).Rows(0).ItemArray(7).ToString, 30)
                        count += 1
                        Pline = Pline + 1
                    ElseIf isstype = "GTPS" Then
                        strs(count) = ks002Lib.TxtL("Issue By : " & ds.Tables(0).Rows(0).ItemArray(5).ToString, 73) & "Issue To : " & ks002Lib.TxtL(ds.Tables(0).Rows(0).ItemArray(6).ToString, 30)
                        count += 1
                        Pline = Pline + 1
                    End If
                End If
                ' The last line closes the dchr.Con setting and ends the page with a form feed.
                ' count is not advanced after it.
                strs(count) = "----------------------------------------------------------------------------------------------------------------------------------------" & dchr.Coff & Chr(12)
                count = 0
                Pline = 0
                ' WriteAllLines replaces any existing content. The C:\Temp1 folder must already
                ' exist, otherwise the exception goes to the Catch below.
                If System.IO.File.Exists("C:\Temp1\Issue Detail.txt") Then
                    IO.File.WriteAllLines("C:\Temp1\Issue Detail.txt", strs)
                Else
                    ' Creates and closes an empty file before writing the lines.
                    Dim sw As New StreamWriter("C:\Temp1\Issue Detail.txt")
                    sw.Close()
                    IO.File.WriteAllLines("C:\Temp1\Issue Detail.txt", strs)
                End If
                ' Passes the file path followed by ",,,0" as a single argument string.
                Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\Issue Detail.txt" & ",,,0")

            End If

        Catch ex As Exception
            ' Shows the full exception text, including the stack trace, instead of letting it
            ' propagate to the caller.
            MsgBox(ex.ToString)
        End Try
    End Sub
#End Region
End Class
End Namespace
