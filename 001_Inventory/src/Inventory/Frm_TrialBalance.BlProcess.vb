' Fills a trial-balance workbook, Balance1.xls on the desktop, with ledger amounts from the
' database and saves it. bl_Process makes a series of passes over rows 1 to 100 of the first
' sheet. Each pass matches ledger labels in column 2 against rows from tempdb.dbo.Rpt_TredingAc or
' MstLedger, writes amounts or opening balances into fixed columns, sums those columns at rows
' labelled Total, and turns each pair of sums into a net figure marked Cr or Dr. The passes must
' run in this order, since each net step reads totals that earlier passes wrote. The Finally block
' tries to close Excel and drop its references whether or not a pass fails.
#Region "Imports"
Imports System.Data.SqlClient
Imports System.Text
#End Region

Namespace Inventory
Partial Public Class Frm_TrialBalance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects the workbook to exist already, with ledger labels in column 2 and section ends
    ''' marked Total. Only rows 1 to 100 are read or written, so rows below that are left untouched.
    ''' </summary>
    Sub bl_Process()


        Dim file_name As String = "C:\Windows\Dalmetix.ini"
        ' Workbooks.Open throws if this file is missing, and the Finally block then runs the Excel
        ' cleanup.
        Dim ReportName As String = Module1.Get_Desktop_Path & "\Balance1.xls"

        Dim Ret As Boolean = False
        Dim ds1 As System.Data.DataSet = Nothing


        Dim appexcel As excel.Application = Nothing
        Dim workbookexe As excel.Workbook = Nothing
        Dim worksheetexe As excel.Worksheet = Nothing

        appexcel = New excel.Application
        Try

        ' Turning prompts off lets the Save at the end overwrite the file without a dialog
        ' stopping the run.
        appexcel.AlertBeforeOverwriting = False
        appexcel.DisplayAlerts = False

        workbookexe = appexcel.Workbooks.Open(ReportName)
        ' Sheet 1 is the working sheet for every pass except the formatting step, which switches
        ' away and then comes back.
        worksheetexe = appexcel.Worksheets.Item(1)

        Dim ocmd As New SqlCommand
        Dim ocon As New SqlConnection

        Dim SelJournal As String


        Dim LedNmE As String
        Dim crdr As String
        Dim Dr1 As String
        Dim DrLedNme As String = ""
        Dim DrNme As Object
        Dim Cr As String
        Dim Cr1 As String = ""
        Dim CrLedNme As String

        Dim bal As String
        Dim varData As String
        Dim TmpStr As Double
        Dim TmpCr As Double
        Dim rowNo As Integer
        Dim row1 As Integer
        Dim row2 As Integer
        Dim id As String
        Dim closingType As String
        Dim DrRowNo As Integer
        Dim Convamt As Double
        Dim avamt As Double
        Dim closcr As String
        Dim closdr As String
        Dim DrLed As String
        Dim BalNme As String
        Dim opr As Double
        Dim BalNme2 As String
        Dim ActiveOpr As Double
        Dim crdr2 As String


        ''Cr
        cn.Close()
        ' Credit pass. It keeps only rows whose DrLednm is present but reads the CrLednm and Cr
        ' columns, in autono order.
        SelJournal = "SELECT CrLednm, ISNULL(Cr, 0) AS Cr " & _
                      "FROM tempdb.dbo.Rpt_TredingAc " & _
                      "WHERE(Not (DrLednm Is NULL)) " & _
                      "order by autono"
        ocmd = New SqlCommand(SelJournal, cn)
        cn.Open()
        dr = ocmd.ExecuteReader()

        ' The first Read is done here, and each Loop Until dr.Read fetches the next row, so an
        ' empty result skips the whole pass.
        If dr.Read Then
            Do
                ' A single space or DBNull in either column is treated as an empty name or a zero
                ' amount.
                If (Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0))) Then
                    CrLedNme = dr.GetString(0)
                Else
                    CrLedNme = ""
                End If
                If (Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1))) Then

                    Cr = dr.Item(1).ToString
                    Cr1 = ""
                    ' Column 4 gets the amount as text with a Cr suffix, for example "250Cr", and
                    ' column 8 gets the plain amount that the totals add up.
                    Cr1 = "" & Cr & "Cr"
                Else
                    Cr = 0
                End If
                DrLed = ""
                DrNme = ""
                rowNo = 1
                Do
                    ' An empty cell gives Nothing, which VB treats as equal to "", so blank rows
                    ' are skipped.
                    bal = worksheetexe.Cells(rowNo, 2).value
                    If bal = "" Then
                    Else
                        If bal.ToString.Length > 3 Then
                            ' GetChar is 1-based. A ")" in the third position marks a ledger row:
                            ' "01)Cash" splits into code "01" and name "Cash". Only the text
                            ' between the first and second ")" is compared.
                            varData = (GetChar(bal, 3))
                            If varData = ")" Then
                                Dim s As String = bal
                                Dim c() As Char = {")"}
                                Dim split As String() = s.Split(c)
                                DrLed = split(0).ToString()
                                DrNme = split(1).ToString.Trim
                                varData = 0
                                ' All 100 rows are scanned for each query row, so a ledger that
                                ' appears more than once on the sheet gets filled at every place
                                ' it appears.
                                If DrNme = CrLedNme Then
                                    worksheetexe.Cells(rowNo, 4).value = Cr1
                                    worksheetexe.Cells(rowNo, 8).value = Cr
                                End If
                            End If
                        End If
                    End If
                    rowNo += 1
                Loop Until rowNo > 100
            Loop Until dr.Read = False
        End If
        ' Column 8 totals. At each Total row, the loop sums column 8 from row 1 down to that row.
        ' It skips earlier Total rows and restarts at zero on any row whose column 12 is "2"; that
        ' row's own amount is then added. Example: rows with 10 and 20, then a "2" row holding 5,
        ' then 7, then Total gives 5 + 7 = 12.
        totcr = 0
        row1 = 1
        Do
            totcr = 0
            bal = worksheetexe.Cells(row1, 2).value
            If bal = "" Then
            Else
                If bal = "Total" Then
                    For row2 = 1 To row1
                        If Convert.ToString(worksheetexe.Cells(row2, 12).value) = "2" Then
                            ' The string "0.00" converts to 0 here, so this is the same reset as
                            ' in the other total loops.
                            totcr = "0.00"
                        End If
                        id = worksheetexe.Cells(row2, 2).value
                        If id = "Total" Then
                        Else
                            totcr = totcr + Val(worksheetexe.Cells(row2, 8).value)
                        End If
                    Next
                    worksheetexe.Cells(row1, 8).value = totcr
                    totcr = 0
                Else
                End If
            End If
            row1 = row1 + 1
        Loop Until row1 > 100
        opr = 0
        ' Opening credit pass. Each MstLedger row's opening balance is placed against its ledger's
        ' row on the sheet.
        SelJournal = "SELECT DISTINCT CdLed, LedNmE, OpeBal,CrDr FROM  MstLedger order by LedNme"
        ocmd = New SqlCommand(SelJournal, cn)
        cn.Close()
        cn.Open()
        dr3 = ocmd.ExecuteReader()
        While dr3.Read
            crdr = ""
            If (Convert.ToString(dr3.GetValue(1)) <> " " And Not IsDBNull(dr3.GetValue(1))) Then
                LedNmE = dr3.GetString(1)
            Else
                LedNmE = ""
            End If
            If (Convert.ToString(dr3.GetValue(2)) <> " " And Not IsDBNull(dr3.GetValue(2))) Then
                ' SqlDataReader.GetDouble does no conversion, so OpeBal must come back as a float
                ' column or this line throws.
                opr = dr3.GetDouble(2)
            Else
                opr = 0
            End If
            If (Convert.ToString(dr3.GetValue(3)) <> " " And Not IsDBNull(dr3.GetValue(3))) Then
                crdr = dr3.GetString(3)
            Else
                crdr = ""
            End If
            ' A "C" becomes "Cr" only when the balance is positive. A stored "Cr" passes as it is,
            ' and every other value skips the sheet scan below.
            If opr > 0 Then
                If crdr = "C" Then
                    crdr = "Cr"
                End If
            End If
            BalNme = ""
            BalNme2 = ""
            If crdr = "Cr" Then
                rowNo = 1
                Do
                    bal = worksheetexe.Cells(rowNo, 2).value
                    If bal = "" Then
                    Else

                        If bal.ToString.Length > 3 Then
                            varData = (GetChar(bal, 3))
                            If varData = ")" Then
                                Dim s As String = bal
                                Dim c() As Char = {")"}
                                Dim split As String() = s.Split(c)
                                BalNme = split(0).ToString()
                                BalNme2 = split(1).ToString.Trim
                                varData = 0
                                If BalNme2 = LedNmE Then
                                    If opr > 0 Then
                                        closingType = ""
                                        ' A balance of 1500 gives "1500Cr", written to column 5
                                        ' for display and to column 10 for the opening totals.
                                        closingType = "" & opr.ToString & crdr
                                        worksheetexe.Cells(rowNo, 5).value = closingType.ToString
                                        worksheetexe.Cells(rowNo, 10).value = closingType.ToString
                                    End If
                                End If
                            End If
                        End If
                    End If
                    rowNo += 1
                Loop Until rowNo > 100

            End If
        End While
        ' Column 10 totals, with the same range and reset rules as column 8. Val reads the leading
        ' number of text such as "1500Cr".
        totcr = 0
        row1 = 1
        Do
            totcr = 0
            bal = worksheetexe.Cells(row1, 2).value
            If bal = "" Then
            Else

                If bal = "Total" Then

                    For row2 = 1 To row1
                        If Convert.ToString(worksheetexe.Cells(row2, 12).value) = "2" Then
                            totcr = "0.00"
                        End If
                        id = worksheetexe.Cells(row2, 2).value
                        If id = "Total" Then
                        Else
                            totcr = totcr + Val(worksheetexe.Cells(row2, 10).value)
                        End If
                    Next
                    worksheetexe.Cells(row1, 10).value = totcr
                    totcr = 0
                Else
                End If
            End If
            row1 = row1 + 1
        Loop Until row1 > 100

        ' Formatting step: bolds A1:B1 and auto-fits columns A and B of the active sheet.
        ' Range("A1","b2").EntireColumn covers both of those whole columns.
        worksheetexe = appexcel.ActiveWorkbook.ActiveSheet
        Dim TopLtCell As String = "A1"
        Dim column As String = "b"
        Dim BotRtCell As String = "b2"

        worksheetexe.Range("A1", column & "1").Font.Bold = True
        worksheetexe.Range(TopLtCell, BotRtCell).EntireColumn.AutoFit()
        ' Points back at sheet 1 so that the debit passes write to the same sheet as the credit
        ' passes.
        worksheetexe = appexcel.Worksheets.Item(1)
        ''Dr

        cn.Close()
        ''Dr
        SelJournal = "SELECT CrLednm, DrLednm, ISNULL(Cr, 0) AS Cr, ISNULL(Dr, 0) AS Dr1 " & _
                 "FROM tempdb.dbo.Rpt_TredingAc " & _
                 "WHERE(Not (DrLednm Is NULL)) " & _
                 "order by autono"
        ' Debit pass. The match now uses DrLednm, read into CrLedNme, and the amount comes from
        ' Dr. Because this pass runs later, a ledger matched in both passes ends with its Dr text
        ' in column 4.
        ocmd = New SqlCommand(SelJournal, cn)
        cn.Open()
        dr2 = ocmd.ExecuteReader()
        While dr2.Read
            If (Convert.ToString(dr2.GetValue(1)) <> " " And Not IsDBNull(dr2.GetValue(1))) Then
                CrLedNme = dr2.GetString(1)
            Else
                CrLedNme = ""
            End If
            If (Convert.ToString(dr2.GetValue(3)) <> " " And Not IsDBNull(dr2.GetValue(3))) Then
                ' The amount text, for example "400", becomes "400Dr" for column 4. The value
                ' itself goes to column 9.
                Dr1 = dr2.Item(3)
                DrLedNme = ""
                DrLedNme = "" & Dr1 & "Dr"
            Else
                Dr1 = 0
            End If
            BalNme = ""
            BalNme2 = ""
            rowNo = 0
            rowNo = 1
            Do
                bal = worksheetexe.Cells(rowNo, 2).value

                If bal = "" Then
                Else

                    If bal.ToString.Length > 3 Then
                        varData = (GetChar(bal, 3))
                        If varData = ")" Then
                            Dim s As String = bal
                            Dim c() As Char = {")"}
                            Dim split As String() = s.Split(c)
                            BalNme = split(0).ToString()
                            BalNme2 = split(1).ToString.Trim
                            varData = 0
                            If BalNme2 = CrLedNme Then
                                worksheetexe.Cells(rowNo, 4).value = DrLedNme
                                worksheetexe.Cells(rowNo, 9).value = Dr1
                            End If
                        End If
                    End If
                End If

                rowNo += 1
            Loop Until rowNo > 100
        End While
        ' Column 9 totals, using the same per-Total range and column 12 reset as the earlier total
        ' loops.
        TmpStr = 0
        TmpStr = 0
        DrRowNo = 1
        Do
            TmpStr = 0
            bal = worksheetexe.Cells(DrRowNo, 2).value
            If bal = "" Then
            Else
                If bal = "Total" Then
                    For row2 = 1 To DrRowNo
                        If Convert.ToString(worksheetexe.Cells(row2, 12).value) = "2" Then
                            TmpStr = 0
                        End If
                        id = worksheetexe.Cells(row2, 2).value
                        If id = "Total" Then
                        Else
                            TmpStr = TmpStr + Val(worksheetexe.Cells(row2, 9).value)
                        End If
                    Next
                    worksheetexe.Cells(DrRowNo, 9).value = TmpStr
                    TmpStr = 0
                Else

                End If
            End If
            DrRowNo = DrRowNo + 1
        Loop Until DrRowNo > 100
        ' Net for each Total row: |col 8 − col 9|, labelled with the larger side. For example, 500
        ' and 200 give "300Cr", 200 and 500 give "300Dr", and equal sums write 0 into column 4.
        Convamt = 0
        closdr = ""
        rowNo = 1
        Do
            If worksheetexe.Cells(rowNo, 2).value = "Total" Then
                Convamt = Math.Abs((Val(worksheetexe.Cells(rowNo, 8).value)) - (Val(worksheetexe.Cells(rowNo, 9).value)))
                If Convamt = 0 Then
                    worksheetexe.Cells(rowNo, 4).value = 0
                Else
                    If Val(worksheetexe.Cells(rowNo, 8).value) > Val(worksheetexe.Cells(rowNo, 9).value) Then
                        closdr = "" & Convamt.ToString & "Cr"
                        worksheetexe.Cells(rowNo, 4).value = closdr
                    Else
                        closdr = "" & Convamt.ToString & "Dr"
                        worksheetexe.Cells(rowNo, 4).value = closdr
                    End If
                End If
            End If
            rowNo = rowNo + 1
        Loop Until rowNo > 100
        'debit opening
        ActiveOpr = 0
        ' Mirror of the opening credit pass, for debit balances.
        SelJournal = "SELECT DISTINCT CdLed, LedNmE, OpeBal,CrDr FROM  MstLedger order by LedNme"
        ocmd = New SqlCommand(SelJournal, cn)
        cn.Close()
        cn.Open()
        dr3 = ocmd.ExecuteReader()
        While dr3.Read
            crdr2 = ""
            If (Convert.ToString(dr3.GetValue(1)) <> " " And Not IsDBNull(dr3.GetValue(1))) Then
                LedNmE = dr3.GetString(1)
            Else
                LedNmE = ""
            End If
            If (Convert.ToString(dr3.GetValue(2)) <> " " And Not IsDBNull(dr3.GetValue(2))) Then
                ActiveOpr = dr3.GetDouble(2)
            Else
                ActiveOpr = 0
            End If
            If (Convert.ToString(dr3.GetValue(3)) <> " " And Not IsDBNull(dr3.GetValue(3))) Then
                crdr2 = dr3.GetString(3)
            Else
                crdr2 = ""
            End If
            ' Only a positive balance with "D" becomes "Dr". A stored "Dr" is kept, and other
            ' codes are skipped.
            If ActiveOpr > 0 Then
                If crdr2 = "D" Then
                    crdr2 = "Dr"
                End If
            End If
            BalNme = ""
            BalNme2 = ""
            If crdr2 = "Dr" Then
                rowNo = 1
                Do
                    bal = worksheetexe.Cells(rowNo, 2).value
                    If bal = "" Then
                    Else
                        If bal.ToString.Length > 3 Then
                            varData = (GetChar(bal, 3))
                            If varData = ")" Then
                                Dim s As String = bal
                                Dim c() As Char = {")"}
                                Dim split As String() = s.Split(c)
                                BalNme = split(0).ToString()
                                BalNme2 = split(1).ToString.Trim
                                varData = 0
                                If BalNme2 = LedNmE Then
                                    If ActiveOpr > 0 Then
                                        closingType = ""
                                        ' Written to column 5 for display and to column 11, which
                                        ' the next loop sums.
                                        closingType = "" & ActiveOpr.ToString & crdr2
                                        worksheetexe.Cells(rowNo, 5).value = closingType.ToString
                                        worksheetexe.Cells(rowNo, 11).value = closingType.ToString
                                    End If
                                End If
                            End If
                        End If
                    End If
                    rowNo += 1
                Loop Until rowNo > 100

            End If
        End While
        ' Column 11 total loop. It uses the same column 12 reset and skips Total rows as the other
        ' total loops.
        TmpCr = 0
        TmpCr = 0
        ' Total rows from row 1 to 100 get a column 11 sum, and each sum scans upward
        ' from row 1.
        row1 = 1
        Do
            TmpCr = 0
            bal = worksheetexe.Cells(row1, 2).value
            If bal = "" Then
            Else
                If bal = "Total" Then
                    For row2 = 1 To row1
                        If Convert.ToString(worksheetexe.Cells(row2, 12).value) = "2" Then
                            TmpCr = 0
                        End If
                        id = worksheetexe.Cells(row2, 2).value
                        If id = "Total" Then
                        Else
                            TmpCr = TmpCr + Val(worksheetexe.Cells(row2, 11).value)
                        End If
                    Next
                    worksheetexe.Cells(row1, 11).value = TmpCr
                    TmpCr = 0
                Else
                End If
            End If
            row1 = row1 + 1
        Loop Until row1 > 100
        ' Net opening balance for each Total row: column 10 against column 11, written to column 5
        ' in the same way as the net in column 4.
        avamt = 0
        closcr = ""
        rowNo = 1
        Do
            If worksheetexe.Cells(rowNo, 2).value = "Total" Then
                avamt = Math.Abs((Val(worksheetexe.Cells(rowNo, 10).value)) - (Val(worksheetexe.Cells(rowNo, 11).value)))
                If avamt = 0 Then
                    worksheetexe.Cells(rowNo, 5).value = 0
                Else
                    If Val(worksheetexe.Cells(rowNo, 10).value) > Val(worksheetexe.Cells(rowNo, 11).value) Then
                        closcr = "" & avamt.ToString & "Cr"
                        worksheetexe.Cells(rowNo, 5).value = closcr
                    Else
                        closcr = "" & avamt.ToString & "Dr"
                        worksheetexe.Cells(rowNo, 5).value = closcr
                    End If
                End If
            End If
            rowNo = rowNo + 1
        Loop Until rowNo > 100
        ' Saves over Balance1.xls. DisplayAlerts is off, so no overwrite prompt appears.
        workbookexe.Save()

        ' Reached only when every pass succeeds. An exception skips the cursor reset and goes
        ' straight to cleanup.
        Cursor = Cursors.Default
        Ret = True
        Finally
        ' Errors during close or quit are swallowed so that the references below are still
        ' cleared.
        Try
            If Not (workbookexe Is Nothing) Then
                ' Passing Nothing for all three arguments leaves the save decision to Excel, which
                ' makes no prompt because alerts are off.
                workbookexe.Close(Nothing, Nothing, Nothing)
            End If
            appexcel.Workbooks.Close()
            appexcel.Quit()
        Catch
        End Try
        worksheetexe = Nothing
        workbookexe = Nothing
        appexcel = Nothing
        ' Collecting and then waiting for finalizers lets the released COM wrappers be finalized,
        ' so the Excel process is not left running after the method ends.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        End Try
    End Sub

End Class
End Namespace
