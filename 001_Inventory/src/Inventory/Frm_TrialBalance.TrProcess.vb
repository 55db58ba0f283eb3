' Fills the third worksheet of the desktop workbook Balance1.xls with Trading account figures.
' Amounts from tempdb.dbo.Rpt_TredingAc and opening balances from MstLedger are matched by name
' against the labels in column 2 of rows 1 to 300. Each fill is followed by a pass that writes
' section totals into every "Total" row, and then by a pass that nets credit against debit into a
' Cr/Dr string. Shared form fields (cn, cmd, dr, dr3, lnm, xlnm and the running totals) carry
' state between the passes, so their order matters. The workbook is saved in place, and Excel is
' shut down in the Finally block.
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.Windows.Forms.Form
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_TrialBalance
    Inherits System.Windows.Forms.Form

    Sub Tr_Process()
        ' The workbook must already exist on the desktop, because it is opened and saved rather
        ' than created.
        Dim FileToOpen As String = Get_Desktop_Path + "\Balance1.xls"
        Dim blnFileOpen As Boolean = False
        Dim dr11 As DataSet = Nothing

        Dim r As Integer
        Dim p As Integer
        Dim d, e As Double
        Dim LedNm, LedNm1 As String
        Dim xlCrDr, xlDrCr As String
        Dim LedNmdr As String
        Dim Cr, DrAmt, Dr1, Cr3 As String
        Dim v() As String
        Dim b, e3, f As String
        Dim c As Object
        Dim k As Integer
        Dim db, db1, strgtot1 As String
        Dim gtot1 As Double
        Dim j, m, n, o As Integer
        Dim myExcel As Excel.Application = Nothing
        Dim myWorkBook As Excel.Workbook = Nothing
        Dim mySheet As Excel.Worksheet
        mySheet = Nothing
        myExcel = New Excel.Application
        Try
        myExcel.AlertBeforeOverwriting = False
        myExcel.DisplayAlerts = False
        myWorkBook = myExcel.Workbooks.Open(FileToOpen)
        ' Worksheet 3 is chosen by index. Every later read and write assumes its labels sit in
        ' column 2 of rows 1 to 300.
        mySheet = myExcel.Worksheets(3)

        ' The connection is closed before it is reopened, because opening a SqlConnection that is
        ' already open throws.
        cn.Close()
        t2 = " Trading A/c as at " & VB6.Format(dtpickerto.Value, "dd-mm-yyyy")
        ' Rows with a null DrLednm are excluded, and ISNULL turns null amounts into 0. Rows arrive
        ' in autono order.
        sql = "SELECT CrLednm, DrLednm, ISNULL(Cr, 0) AS Cr, ISNULL(Dr, 0) AS Dr1 FROM tempdb.dbo.Rpt_TredingAc WHERE(Not (DrLednm Is NULL)) order by autono"

        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader

        While (dr.Read()) 'Trading A/c Cr
            ' A single-space or DBNull name becomes an empty string, so that reader row matches
            ' nothing.
            If Not Convert.ToString(dr.GetValue(0)) = " " And Not (IsDBNull(dr.GetValue(0))) Then
                lnm = dr.GetString(0)
            Else
                lnm = ""
            End If

            If Not Convert.ToString(dr.GetValue(2)) = " " And Not (IsDBNull(dr.GetValue(2))) Then
                ' For example, a Cr of 1500 gives credit "1500Cr" in column 3 and the plain 1500
                ' in column 8, which the totals pass sums.
                Cr = dr.Item(2)
                credit = ""
                credit = "" & Cr & "Cr"
            Else
                Cr = 0
            End If

            Dr1 = ""
            c = ""
            ' All 300 rows are scanned for every reader row, so one name can fill several sheet
            ' rows.
            For i = 1 To 300

                xlnm = mySheet.Cells(i, 2).value

                If (xlnm = "") Then
                Else
                    If (xlnm.ToString.Length > 3) Then
                        ' GetChar is 1-based, so only labels longer than three characters whose
                        ' third character is ")" are candidates on the credit side.
                        b = VB.Strings.GetChar(xlnm, 3)
                        If b = ")" Then
                            v = xlnm.Split(") ")
                            Dr1 = v(0).ToString
                            ' The whole trimmed label, prefix included, must equal the ledger
                            ' name.
                            c = xlnm.ToString.Trim
                            If c = lnm Then
                                mySheet.Cells(i, 3).value = credit
                                mySheet.Cells(i, 8).value = Cr
                            End If
                        End If
                    End If
                End If
            Next i
        End While

        totcr = 0
        ' For each "Total" row, column 8 is summed from row 1 down to that row. Any non-empty
        ' column 1 cell resets the sum, so only the current section counts. For example, with a
        ' heading in A5, 100 in H6, 50 in H7 and Total in row 8, the value 150 goes into C8 and
        ' H8.
        For r = 1 To 300
            totcr = 0
            xlnm = mySheet.Cells(r, 2).value

            If (xlnm = "") Then
            ElseIf (xlnm = "Total") Then
                For p = 1 To r
                    If Convert.ToString(mySheet.Cells(p, 1).value) <> "" Then totcr = 0
                    xlCrDr = mySheet.Cells(p, 2).value
                    If (xlCrDr = "Total") Then

                    Else
                        totcr = totcr + Val(mySheet.Cells(p, 8).value)
                    End If
                Next
                mySheet.Cells(r, 3).value = totcr
                mySheet.Cells(r, 8).value = totcr
            Else
            End If
        Next r

        d = 0

        ' GetDouble needs OpeBal to come back as a SQL float; any other type throws a cast error.
        sql = "SELECT DISTINCT CdLed, LedNmE, OpeBal,CrDr FROM  MstLedger order by LedNme"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr3 = cmd.ExecuteReader
        While (dr3.Read())
            e3 = ""

            If Not Convert.ToString(dr3.GetValue(1)) = " " And Not (IsDBNull(dr3.GetValue(1))) Then
                lnm = dr3.GetString(1)
            Else
                lnm = ""
            End If

            If Not Convert.ToString(dr3.GetValue(2)) = " " And Not (IsDBNull(dr3.GetValue(2))) Then
                d = dr3.GetDouble(2)
            Else
                d = 0
            End If

            If Not Convert.ToString(dr3.GetValue(3)) = " " And Not (IsDBNull(dr3.GetValue(3))) Then
                e3 = dr3.GetString(3)
            Else
                e3 = ""
            End If

            ' "C" becomes "Cr" only for positive balances, so zero-balance credit ledgers are
            ' skipped. For example, 2500 with "C" writes "2500Cr" to columns 4 and 10.
            If d > 0 Then
                If e3 = "C" Then e3 = "Cr"
            End If
            Dr1 = ""
            Cr3 = ""
            If e3 = "Cr" Then
                For i = 1 To 300
                    xlnm = mySheet.Cells(i, 2).value

                    If (xlnm = "") Then
                    Else
                        Cr3 = xlnm.ToString.Trim
                    End If

                    ' Cr3 keeps the last non-empty label. The xlnm check stops blank rows from
                    ' matching that stale value again.
                    If xlnm <> "" AndAlso Cr3 = lnm Then
                        If d > 0 Then
                            db = ""
                            db = "" & d.ToString & e3
                            mySheet.Cells(i, 4).value = db.ToString
                            mySheet.Cells(i, 10).value = db.ToString
                        End If
                    End If
                Next i
            End If
        End While

        totcr = 0
        ' This pass starts at row 7, so Total rows above it are not refreshed in column 10. Val
        ' reads the leading number of text such as "2500Cr", which gives 2500.
        For m = 7 To 300
            xlnm = mySheet.Cells(m, 2).value

            If (xlnm = "") Then
            ElseIf (xlnm = "Total") Then
                For o = 1 To m

                    If Convert.ToString(mySheet.Cells(o, 1).value) <> "" Then totcr = 0
                    xlCrDr = mySheet.Cells(o, 2).value

                    If (xlCrDr = "Total") Then

                    Else
                        totcr = totcr + Val(mySheet.Cells(o, 10).value)
                    End If
                Next
                mySheet.Cells(m, 10).value = totcr

            End If
        Next m

        Dim input1 As String
        Dim input2 As String

        Dim firstCell1 As String

        ' The bold header A1:B1 and the column A–B autofit are applied to whichever sheet is
        ' active. Worksheet 3 is then selected again for the debit passes.
        mySheet = myExcel.ActiveWorkbook.ActiveSheet

        firstCell1 = "A1"

        input1 = "b"
        input2 = "b2"

        mySheet.Range("A1", input1 + "1").Font.Bold = True
        mySheet.Range(firstCell1, input2).EntireColumn.AutoFit()
        mySheet = myExcel.Worksheets(3)

        cn.Close()
        ' The same query is read again, this time for the debit side (DrLednm and Dr1). Unlike the
        ' credit pass, there is no ")" label requirement.
        sql = "SELECT CrLednm, DrLednm, ISNULL(Cr, 0) AS Cr, ISNULL(Dr, 0) AS Dr1 FROM tempdb.dbo.Rpt_TredingAc WHERE(Not (DrLednm Is NULL)) order by autono"

        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr3 = cmd.ExecuteReader

        While (dr3.Read())

            If Not Convert.ToString(dr3.GetValue(1)) = " " And Not (IsDBNull(dr3.GetValue(1))) Then
                lnm = dr3.GetString(1)
            Else
                ' A placeholder name is used here so that an empty ledger name matches no row in
                ' column 2.
                lnm = "0"
            End If

            If Not Convert.ToString(dr3.GetValue(3)) = " " And Not (IsDBNull(dr3.GetValue(3))) Then
                ' For example, a Dr of 800 gives "800Dr" in column 3 and 800 in column 9. Column 3
                ' of a row that matched both passes ends with the debit text.
                DrAmt = dr3.Item(3)
                debit = ""
                debit = "" & DrAmt & "Dr"
            Else
                DrAmt = 0
            End If
            LedNmdr = ""
            i = 0

            For i = 1 To 300

                xlnm = mySheet.Cells(i, 2).value

                If (xlnm = "") Then
                Else
                    LedNmdr = xlnm.ToString.Trim
                End If
                If xlnm <> "" AndAlso LedNmdr = lnm Then
                    mySheet.Cells(i, 3).value = debit
                    mySheet.Cells(i, 9).value = DrAmt
                End If
            Next i

        End While

        ' Column 9 totals are built the same way as the column 8 totals, section by section.
        totdr1 = 0
        For k = 1 To 300
            totdr1 = 0
            xlnm = mySheet.Cells(k, 2).value

            If (xlnm = "") Then
            ElseIf (xlnm = "Total") Then
                For j = 1 To k

                    If Convert.ToString(mySheet.Cells(j, 1).value) <> "" Then totdr1 = 0
                    xlDrCr = mySheet.Cells(j, 2).value

                    If (xlDrCr = "Total") Then

                    Else
                        totdr1 = totdr1 + Val(mySheet.Cells(j, 9).value)
                    End If
                Next
                mySheet.Cells(k, 9).value = totdr1

            Else

            End If
        Next k

        For i = 1 To 300
            xlDrCr = mySheet.Cells(i, 2).value
            If xlDrCr = "Total" Then
                ' Each Total row is netted in column 3. For example, 1500 in column 8 and 800 in
                ' column 9 give "700Cr", and equal sums write the number 0.
                gtot = Math.Abs(Val(mySheet.Cells(i, 8).value) - Val(mySheet.Cells(i, 9).value))
                If gtot = 0 Then

                    mySheet.Cells(i, 3).value = gtot
                ElseIf Val(mySheet.Cells(i, 8).value) > Val(mySheet.Cells(i, 9).value) Then
                    strgtot = "" & gtot.ToString & "Cr"
                    mySheet.Cells(i, 3).value = strgtot

                Else
                    strgtot = "" & gtot.ToString & "Dr"
                    mySheet.Cells(i, 3).value = strgtot

                End If
            End If
        Next i

        e = 0

        ' This second MstLedger pass handles debit opening balances and writes them to columns 4
        ' and 11.
        sql = "SELECT DISTINCT CdLed, LedNmE, OpeBal, CrDr FROM  MstLedger order by LedNme"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr3 = cmd.ExecuteReader
        While (dr3.Read())

            If Not Convert.ToString(dr3.GetValue(1)) = " " And Not (IsDBNull(dr3.GetValue(1))) Then
                lnm = dr3.GetString(1)
            Else
                lnm = ""
            End If

            If Not Convert.ToString(dr3.GetValue(2)) = " " And Not (IsDBNull(dr3.GetValue(2))) Then
                e = dr3.GetDouble(2)
            Else
                e = 0
            End If

            If Not Convert.ToString(dr3.GetValue(3)) = " " And Not (IsDBNull(dr3.GetValue(3))) Then
                f = dr3.GetString(3)
            Else
                f = ""
            End If
            If e > 0 Then
                ' "D" becomes "Dr" only for a positive balance. Other codes fall outside the
                ' branch and leave the sheet untouched.
                If f = "D" Then f = "Dr"
            End If
            LedNm = ""
            LedNm1 = ""
            If f = "Dr" Then
                For i = 1 To 300
                    xlnm = mySheet.Cells(i, 2).value
                    If (xlnm = "") Then
                    Else
                        LedNm1 = xlnm.ToString.Trim
                    End If

                    If xlnm <> "" AndAlso LedNm1 = lnm Then
                        If e > 0 Then
                            db1 = ""
                            db1 = "" & e.ToString & f
                            mySheet.Cells(i, 4).value = db1.ToString
                            mySheet.Cells(i, 11).value = db1.ToString
                        End If
                    End If
                Next i

                ' Column 11 totals are recomputed after every debit ledger, so the last run
                ' reflects all debit balances written so far.
                totdr = 0
                For n = 1 To 300
                    xlnm = mySheet.Cells(n, 2).value

                    If (xlnm = "") Then
                    ElseIf (xlnm = "Total") Then
                        For o = 1 To n
                            If Convert.ToString(mySheet.Cells(o, 1).value) <> "" Then totdr = 0
                            xlDrCr = mySheet.Cells(o, 2).value
                            If (xlDrCr = "Total") Then
                            Else
                                totdr = totdr + Val(mySheet.Cells(o, 11).value)
                            End If
                        Next
                        mySheet.Cells(n, 11).value = totdr
                    Else
                    End If
                Next n

                gtot1 = 0
                strgtot1 = ""
                For i = 1 To 300
                    If Convert.ToString(mySheet.Cells(i, 2).value) <> "" Then
                        If (mySheet.Cells(i, 2).value.ToString = "Total") Then
                            ' Opening balances are netted into column 4. For example, 2500 in
                            ' column 10 and 1000 in column 11 give "1500Cr".
                            gtot1 = Math.Abs(Val(mySheet.Cells(i, 10).value) - Val(mySheet.Cells(i, 11).value))

                            If gtot1 = 0 Then

                                mySheet.Cells(i, 4).value = gtot1
                            ElseIf Val(mySheet.Cells(i, 10).value) > Val(mySheet.Cells(i, 11).value) Then
                                strgtot1 = "" & gtot1.ToString & "Cr"
                                mySheet.Cells(i, 4).value = strgtot1

                            Else
                                strgtot1 = "" & gtot1.ToString & "Dr"
                                mySheet.Cells(i, 4).value = strgtot1

                            End If
                        End If
                    End If
                Next i

            End If
        End While

        ' The workbook is saved over the same file. The cursor is reset only when every pass
        ' completes.
        myWorkBook.Save()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        blnFileOpen = True
        Finally
        Try
            ' Close and Quit errors are swallowed by the empty Catch, so a cleanup failure does
            ' not replace an exception raised by the passes.
            If (Not myWorkBook Is Nothing) Then myWorkBook.Close(Nothing, Nothing, Nothing)
            myExcel.Workbooks.Close()
            myExcel.Quit()

            If (Not mySheet Is Nothing) Then
            End If

            If (Not myWorkBook Is Nothing) Then
            End If

            If Not myExcel Is Nothing Then
            End If
        Catch
        End Try
        ' References are dropped and a collection is forced so the runtime can release the Excel
        ' COM objects.
        mySheet = Nothing
        myWorkBook = Nothing
        myExcel = Nothing

        GC.Collect()
        GC.WaitForPendingFinalizers()
        End Try
    End Sub

End Class
End Namespace
