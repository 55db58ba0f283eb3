' Fills a profit-and-loss layout in the desktop workbook Balance1.xls by matching account names in
' its second sheet against database rows, then writing amounts, subtotals and net balances back
' into the cells. Credit amounts from the temporary trading table go into columns 5 and 8, and
' credit opening balances from the ledger master go into columns 6 and 10. A second pass does the
' same for debits into columns 9 and 11. Rows marked "Total" in column 12 get block subtotals, and
' columns 5 and 6 of those rows get a Cr/Dr net. The stages use class-level state (cn, cmd, the
' readers, lnm, xlnm, i and the totals) and must run in this order, because each net step reads
' subtotals written earlier.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop.Excel
Namespace Inventory
Partial Public Class Frm_TrialBalance
    Inherits System.Windows.Forms.Form


    Sub Pl_Process()

        ' The workbook must already exist on the desktop, because Workbooks.Open raises an error
        ' if it does not, and nothing in this method catches that error.
        Dim Filename As String = Get_Desktop_Path() + "\Balance1.xls"


        Dim inco, acccode, tcode, ldrCode, cldrcode, accnm As String
        Dim ds, dspl As DataSet
        Dim Debit1, Credit1 As Double
        Dim j, K, J1, J2, J6, K1, K2 As Integer
        Dim accnm1, tcode1 As String
        Dim netBal, openingBal As Double
        Dim lgrp, cldr, ss1, glcd As String
        Dim AppExcel As excel.Application = Nothing
        Dim ExcelSheet As Worksheet
        Dim AppExcel1 As Workbook = Nothing
        Dim ExcelSheet1 As Worksheet
        Dim stcol, spcol, varItm, varOpc, varOpo, varExp As String

        ExcelSheet = Nothing
        AppExcel = New ApplicationClass
        ' With alerts turned off, the later Save can overwrite the file without a confirmation
        ' dialog stopping the Excel instance that this code started.
        AppExcel.AlertBeforeOverwriting = False
        AppExcel.DisplayAlerts = False
        AppExcel1 = AppExcel.Workbooks.Open(Filename)
        ' Worksheets(2) is the second sheet by one-based index, and every read and write below
        ' uses it except the formatting step.
        ExcelSheet = AppExcel.Worksheets(2)

        ' Closing the shared connection first ends any reader left open on it, because a
        ' connection without multiple active result sets allows only one open reader.
        cn.Close()
        ' t2 holds a report heading built from the end date, formatted as day-month-year.
        t2 = "Profit & Loss A/c " & VB6.Format(dtpickerto.Value, "dd-mm-yyyy")
        ' Only rows that have a debit-side name are read, in autono order. This pass uses the
        ' credit-side name and amount, and ISNULL turns a missing amount into 0.
        sql = "SELECT CrLednm, DrLednm, ISNULL(Cr, 0) AS Cr, ISNULL(Dr, 0) AS Dr1 FROM tempdb.dbo.Rpt_TredingAc WHERE(Not (DrLednm Is NULL)) order by autono"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        Do While dr.Read
            ' A DBNull name becomes an empty string. Because And evaluates both sides,
            ' Convert.ToString still runs on DBNull and returns an empty string there.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not (IsDBNull(dr.GetValue(0))) Then lnm = dr.GetString(0).Trim() : Else lnm = ""
            ' cldr keeps the raw amount for arithmetic, and credit holds the display text, so 1500
            ' becomes "1500Cr".
            If Convert.ToString(dr.GetValue(2)) <> " " And Not (IsDBNull(dr.GetValue(2))) Then cldr = dr(2) : credit = "" : credit = "" & cldr & "Cr" : Else cldr = 0

            acccode = ""
            tcode = ""
            i = 0
            ' Rows 1 to 45 of column 3 are compared with the trimmed name. Every matching row gets
            ' the text in column 5 and the amount in column 8, so a name listed twice is filled
            ' twice.
            For i = 1 To 45

                If Convert.ToString(ExcelSheet.Cells(i, 3).value) <> "" Then
                    xlnm = ExcelSheet.Cells(i, 3).value
                    If xlnm = "" Then
                    Else
                        tcode = xlnm.ToString.Trim
                    End If


                    If tcode = lnm Then ' tcode is Gr code in my database and acccode is cr subledg
                        ExcelSheet.Cells(i, 5).value = credit
                        ExcelSheet.Cells(i, 8).value = cldr
                    End If


                End If

            Next
        Loop
        ''-----------------total
        accnm = ""
        totcr = 0
        ' Column 12 marks subtotal rows with "Total". For each marker, column 8 is summed from row
        ' 1 down, with the sum reset at every earlier Total row and those rows skipped, so only
        ' the block since the previous marker counts. For example, markers at rows 10 and 20 give
        ' row 20 the sum of rows 11 to 19.
        For J = 1 To 45
            totcr = 0
            xlnm = ExcelSheet.Cells(J, 12).value
            If xlnm = "" Then
            Else
                If xlnm = "Total" Then
                    For J1 = 1 To J

                        If Convert.ToString(ExcelSheet.Cells(J1, 12).value) = "Total" Then
                            totcr = 0
                        End If

                        xlnm = ExcelSheet.Cells(J1, 12).value
                        If xlnm = "Total" Then
                            Continue For
                        End If
                        ' Val reads only the leading number of a cell, so blanks count as 0 and
                        ' text such as "1500Cr" counts as 1500.
                        totcr = totcr + Val(ExcelSheet.Cells(J1, 8).value)


                    Next

                    ExcelSheet.Cells(J, 8).value = totcr
                    totcr = 0
                Else

                End If
            End If
        Next
        '''''--------Credit Close ------------------
        ''---Start Assit-------------
        openingBal = 0
        ' Each ledger's opening balance is read with its C or D side flag. GetDouble below needs
        ' OpeBal to be stored as a SQL float.
        sql = "SELECT DISTINCT CdLed, LedNmE, OpeBal,CrDr FROM  MstLedger order by LedNme"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr3 = cmd.ExecuteReader
        Do While dr3.Read
            ldrCode = ""
            If Convert.ToString(dr3.GetValue(1)) <> " " And Not (IsDBNull(dr3.GetValue(1))) Then lnm = dr3.GetString(1) : Else lnm = ""
            If Convert.ToString(dr3.GetValue(2)) <> " " And Not (IsDBNull(dr3.GetValue(2))) Then openingBal = dr3.GetDouble(2) : Else openingBal = 0
            If Convert.ToString(dr3.GetValue(3)) <> " " And Not (IsDBNull(dr3.GetValue(3))) Then ldrCode = dr3.GetString(3) : Else ldrCode = ""
            ' Only a positive balance flagged C is turned into Cr; a row already stored as "Cr"
            ' also passes the check below.
            If openingBal > 0 Then
                If ldrCode = "C" Then
                    ldrCode = "Cr"
                End If
            End If

            cldrcode = ""
            acccode = ""
            If ldrCode = "Cr" Then
                For i = 1 To 45
                    ' This pass matches on column 2 and uses the untrimmed name. A blank cell
                    ' leaves acccode at the last non-blank name, so blank rows right after a match
                    ' also receive the balance.
                    xlnm = ExcelSheet.Cells(i, 2).value
                    If xlnm = "" Then
                    Else
                        acccode = xlnm.ToString.Trim
                    End If
                    If acccode = lnm Then ' tcode is Gr code in my database and acccode is cr subledg
                        If openingBal > 0 Then
                            accnm1 = ""
                            accnm1 = "" & openingBal.ToString & ldrCode
                            ' The balance is written as text into column 6 for display and column
                            ' 10 for the subtotal, so 2500 with Cr gives "2500Cr".
                            ExcelSheet.Cells(i, 6).value = accnm1.ToString
                            ExcelSheet.Cells(i, 10).value = accnm1.ToString
                        End If
                    End If
                Next
            Else

            End If
        Loop
        ''-----------------------------total
        totcr = 0

        For J = 1 To 45
            totcr = 0
            xlnm = ExcelSheet.Cells(J, 12).value
            If xlnm = "" Then
            Else
                If xlnm = "Total" Then
                    ' This is the same block subtotal as for column 8, applied to column 10, but
                    ' it starts at row 5, so rows 1 to 4 are never added.
                    For J1 = 5 To J

                        If Convert.ToString(ExcelSheet.Cells(J1, 12).value) = "Total" Then
                            totcr = 0
                        End If

                        xlnm = ExcelSheet.Cells(J1, 12).value
                        If xlnm = "Total" Then
                            Continue For
                        End If
                        totcr = totcr + Val(ExcelSheet.Cells(J1, 10).value)


                    Next

                    ExcelSheet.Cells(J, 10).value = totcr
                    totcr = 0
                Else

                End If
            End If
        Next
        ''-------------------total
        ExcelSheet = AppExcel.ActiveWorkbook.ActiveSheet
        ExcelSheet.Range("A1", "b1").Font.Bold = True

        ' AutoFit over A1:B2 widens the whole of columns A and B.
        ExcelSheet.Range("A1", "b2").EntireColumn.AutoFit()

        ExcelSheet = AppExcel.Worksheets(2)

        cn.Close()
        ' This is the same query as the credit pass, now taking the debit-side name and the Dr
        ' amount.
        sql = "SELECT CrLednm, DrLednm, ISNULL(Cr, 0) AS Cr, ISNULL(Dr, 0) AS Dr1 FROM tempdb.dbo.Rpt_TredingAc WHERE(Not (DrLednm Is NULL)) order by autono"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr2 = cmd.ExecuteReader

        Do While dr2.Read

            If Convert.ToString(dr2.GetValue(1)) <> " " And Not (IsDBNull(dr2.GetValue(1))) Then lnm = dr2.GetString(1).Trim : Else lnm = ""
            ' debit gets the display text, such as "800Dr", and cldr gets the raw amount.
            If Convert.ToString(dr2.GetValue(3)) <> " " And Not (IsDBNull(dr2.GetValue(3))) Then cldr = dr2(3) : debit = "" : debit = "" & cldr & "Dr" : Else cldr = 0
            acccode = ""
            i = 0
            ' Column 5 is written again here, so a name that matched in the credit pass now shows
            ' its debit text instead.
            For i = 1 To 45

                If Convert.ToString(ExcelSheet.Cells(i, 3).value) <> "" Then
                    xlnm = ExcelSheet.Cells(i, 3).value
                    If xlnm = "" Then
                    Else
                        acccode = xlnm.ToString.Trim

                    End If
                    If acccode = lnm Then ' tcode is Gr code in my database and acccode is cr subledg
                        ExcelSheet.Cells(i, 5).value = debit
                        ExcelSheet.Cells(i, 9).value = cldr
                    End If
                End If

            Next
        Loop

        '----------total
        tcode1 = ""
        totdr4 = 0
        ' Debit subtotals in column 9 follow the same per-block rule as column 8, summing from row
        ' 1.
        For J = 1 To 45
            totdr4 = 0
            xlnm = ExcelSheet.Cells(J, 12).value
            If xlnm = "" Then
            Else
                If xlnm = "Total" Then
                    For J2 = 1 To J

                        If Convert.ToString(ExcelSheet.Cells(J2, 12).value) = "Total" Then
                            totdr4 = 0
                        End If


                        xlnm = ExcelSheet.Cells(J2, 12).value
                        If xlnm = "Total" Then
                            Continue For
                        End If
                        totdr4 = totdr4 + Val(ExcelSheet.Cells(J2, 9).value)

                    Next

                    ExcelSheet.Cells(J, 9).value = totdr4
                    totdr4 = 0
                Else

                End If
            End If
        Next

        netBal = 0
        accnm = ""
        ' For each Total row, the credit and debit subtotals are netted into column 5. For
        ' example, 500 in column 8 and 800 in column 9 give "300Dr"; equal sums give the number 0,
        ' and a larger credit gives a Cr suffix.
        For i = 1 To 45
            ss1 = ExcelSheet.Cells(i, 12).value

            If ss1 = "Total" Then
                netBal = Math.Abs(Val(ExcelSheet.Cells(i, 8).value) - Val(ExcelSheet.Cells(i, 9).value))
                If netBal = 0 Then
                    ExcelSheet.Cells(i, 5).value = netBal
                Else
                    If Val(ExcelSheet.Cells(i, 8).value) > Val(ExcelSheet.Cells(i, 9).value) Then
                        accnm = "" & netBal.ToString & "Cr"
                        ExcelSheet.Cells(i, 5).value = accnm
                    Else
                        accnm = "" & netBal.ToString & "Dr"
                        ExcelSheet.Cells(i, 5).value = accnm
                    End If
                End If
                ss1 = ""
            End If
        Next

        ''-------------Assit ---------------

        openingBal = 0

        ' This is the same ledger query, now keeping positive balances flagged D.
        sql = "SELECT DISTINCT CdLed, LedNmE, OpeBal,CrDr FROM  MstLedger order by LedNme"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr3 = cmd.ExecuteReader
        Do While dr3.Read
            ldrCode = ""
            If Convert.ToString(dr3.GetValue(1)) <> " " And Not (IsDBNull(dr3.GetValue(1))) Then lnm = dr3.GetString(1) : Else lnm = ""
            If Convert.ToString(dr3.GetValue(2)) <> " " And Not (IsDBNull(dr3.GetValue(2))) Then openingBal = dr3.GetDouble(2) : Else openingBal = 0
            If Convert.ToString(dr3.GetValue(3)) <> " " And Not (IsDBNull(dr3.GetValue(3))) Then ldrCode = dr3.GetString(3) : Else ldrCode = ""

            If openingBal > 0 Then
                If ldrCode = "D" Then
                    ldrCode = "Dr"
                End If
            End If

            cldrcode = ""
            acccode = ""
            If ldrCode = "Dr" Then
                ' This scan covers rows 1 to 300 of column 3, while the credit opening pass used
                ' column 2 and rows 1 to 45. Blank cells again inherit the last non-blank name.
                For i = 1 To 300
                    xlnm = ExcelSheet.Cells(i, 3).value
                    If xlnm = "" Then
                    Else
                        acccode = xlnm.ToString.Trim
                    End If

                    If acccode = lnm Then ' tcode is Gr code in my database and acccode is cr subledg
                        If openingBal > 0 Then
                            cldrcode = ""
                            cldrcode = "" & openingBal.ToString & ldrCode
                            ' The debit opening text goes into columns 6 and 11, and it overwrites
                            ' any credit opening text already in column 6 of the same row.
                            ExcelSheet.Cells(i, 6).value = cldrcode.ToString
                            ExcelSheet.Cells(i, 11).value = cldrcode.ToString
                        End If
                    End If
                Next
            End If

        Loop
        ''-----------------------------total
        totdr = 0
        ' Column 11 subtotals look for markers in rows 1 to 100 and sum from row 5 onward.
        For J = 1 To 100
            totdr = 0
            xlnm = ExcelSheet.Cells(J, 12).value
            If xlnm = "" Then
            Else
                If xlnm = "Total" Then
                    For K = 5 To J

                        If Convert.ToString(ExcelSheet.Cells(K, 12).value) = "Total" Then
                            totdr = 0
                        End If

                        xlnm = ExcelSheet.Cells(K, 12).value
                        If xlnm = "Total" Then
                            Continue For
                        End If
                        totdr = totdr + Val(ExcelSheet.Cells(K, 11).value)
                    Next

                    ExcelSheet.Cells(J, 11).value = totdr
                    totdr = 0
                Else

                End If
            End If
        Next
        netBal = 0
        accnm = ""
        ' Opening totals are netted the same way into column 6, comparing column 10 with column
        ' 11; only Total rows within the first 45 rows are netted.
        For i = 1 To 45
            stcol = ExcelSheet.Cells(i, 12).value
            If stcol = "Total" Then
                netBal = Math.Abs(Val(ExcelSheet.Cells(i, 10).value) - Val(ExcelSheet.Cells(i, 11).value))
                If netBal = 0 Then
                    ExcelSheet.Cells(i, 6).value = netBal
                Else
                    If Val(ExcelSheet.Cells(i, 10).value) > Val(ExcelSheet.Cells(i, 11).value) Then
                        accnm = "" & netBal.ToString & "Cr"
                        ExcelSheet.Cells(i, 6).value = accnm
                    Else
                        accnm = "" & netBal.ToString & "Dr"
                        ExcelSheet.Cells(i, 6).value = accnm
                    End If
                End If
            End If
        Next
        ' Save overwrites Balance1.xls in place, and with DisplayAlerts off no prompt appears.
        AppExcel1.Save()
        Me.Cursor = Cursors.Default

        MsgBox("Balance Sheet Sucessfully Update")
        '----------Release------------------------------------
        Try
            If Not AppExcel1 Is Nothing Then
                AppExcel1.Close()
            End If
            ' Closing every workbook and quitting ends the Excel instance started at the top, and
            ' the empty Catch ignores any error so the cleanup below still runs.
            AppExcel.Workbooks.Close()
            AppExcel.Quit()
            If Not ExcelSheet Is Nothing Then
            End If
            If Not AppExcel1 Is Nothing Then
            End If
            If Not AppExcel Is Nothing Then
            End If
        Catch
        End Try

        ' Clearing the references and forcing a collection with pending finalizers lets the COM
        ' wrappers release Excel so that its process can exit.
        ExcelSheet = Nothing
        AppExcel1 = Nothing
        AppExcel = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub



End Class
End Namespace
