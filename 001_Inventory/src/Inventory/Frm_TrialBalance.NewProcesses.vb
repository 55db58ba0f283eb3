Imports System.Data.SqlClient
Imports System
Imports System.Windows.Forms
Imports System.Data
Namespace Inventory
Partial Public Class Frm_TrialBalance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills worksheet 3: the opening balance goes to columns 7 and 8 when it is a credit, or to
    ''' columns 9 and 10 otherwise. The net amount goes to columns 3 and 4 when it is negative, or
    ''' to columns 5 and 6 otherwise.
    ''' </summary>
    Public Sub newTr_Process()
        Dim destFile As String = "C:\Windows\Dalmetix.ini"
        Dim strFolder As String

        ' The workbook is opened, not created, so Balance1.xls must already exist in the folder
        ' returned by Get_Desktop_Path.
        strFolder = Get_Desktop_Path() + ("\Balance1.xls")
        Dim NewFile As Boolean = False
        Dim ds As DataSet = Nothing
        Dim app As Excel.Application = Nothing
        Dim sheet As Excel.Worksheet
        Dim book As Excel.Workbook = Nothing
        sheet = Nothing
        ' Excel is started before the Try, so the error handler can always call app.Quit on a live
        ' instance.
        app = New Excel.Application
        Try
        ' Turning off alerts keeps Save and Close from stopping on overwrite or save prompts while
        ' Excel runs unattended.
        app.AlertBeforeOverwriting = False
        app.DisplayAlerts = False
        book = app.Workbooks.Open(strFolder)
        ' Excel worksheet indexes start at 1, so index 3 is the third sheet in tab order.
        sheet = CType(app.Worksheets(3), Excel.Worksheet)

        ' Rows 9 through 100 are scanned inclusive, and column 18 of each row holds the ledger
        ' code that ties the row to MstLedger.CdLed.
        For i = 9 To 100

            ledcode = sheet.Cells(i, 18).value
            ' The cell value is compared as text against 0 under late binding, so rows whose code
            ' reads as zero are skipped.
            If ledcode.ToString <> 0 Then
                sql = "SELECT DISTINCT CdLed, LedNmE, OpeBal,CrDr FROM  MstLedger where CdLed=@CdLed"
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@CdLed", ledcode.ToString)
                ' The shared connection is closed and reopened before each query because the
                ' reader from the previous row is still open on it. By default a SqlConnection
                ' allows only one open reader at a time.
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    ' A value that is blank or DBNull counts as an opening balance of 0.
                    ' Convert.ToString turns DBNull into an empty string, so both tests can run
                    ' without error.
                    If Convert.ToString(dr.Item(2)) <> " " And Not IsDBNull(dr.Item(2)) Then
                        opbal = dr.Item(2)
                    Else
                        opbal = 0
                    End If
                    If Convert.ToString(dr.Item(3)) <> " " And Not IsDBNull(dr.Item(3)) Then
                        crdr = dr.Item(3)
                    Else
                        crdr = ""
                    End If
                    ' Only the code "C" is written to the credit columns; any other value,
                    ' including empty, goes to the debit columns. For example, an opening balance
                    ' of 200 with "C" puts "200" in column 7 and "Cr" in column 8.
                    If crdr = "C" Then
                        sheet.Cells(i, 7).value = opbal.ToString
                        sheet.Cells(i, 8).value = "Cr"
                    Else
                        sheet.Cells(i, 9).value = opbal.ToString
                        sheet.Cells(i, 10).value = "Dr"
                    End If
                End If
            End If
        Next
        ' The second pass runs after every opening balance has been written and reads the same
        ' codes again from column 18.
        For i = 9 To 100

            ledcode = sheet.Cells(i, 18).value
            If ledcode.ToString <> 0 Then

                ' The query sums DrAmt and CrAmt for one ledger over a fixed date range, leaving
                ' out rows whose DATA value is 'GRN'. Column amt is debit minus credit. HAVING
                ' drops ledgers whose net is zero, so for those dr.Read returns False and the row
                ' is left as it was.
                sql = "select MstLedger.LedNmE, MstLedger.cdled,SUM(TrnLedger.DrAmt) AS dR, SUM(TrnLedger.CrAmt) AS cR, MstGrp.GrpNmE, SUM(TrnLedger.DrAmt) - SUM(TrnLedger.CrAmt) AS amt FROM TrnLedger INNER JOIN "
                sql += " MstLedger ON TrnLedger.CdAcc = MstLedger.CdLed INNER JOIN  MstGrp ON MstLedger.CdGrp = MstGrp.CdGrp "
                sql = sql + " WHERE DATA  <> 'GRN' AND TrnLedger.LedDt <= CONVERT(DATETIME,'2012-10-10') and TrnLedger.LedDt >= CONVERT(DATETIME,'2012-04-1') and MstLedger.CdLed=@CdLed  "
                sql += " GROUP BY MstLedger.LedNmE, MstGrp.AccTyp, MstGrp.Order1, MstGrp.GrpNmE  ,MstLedger.cdled"
                sql += " HAVING(SUM(TrnLedger.DrAmt) - SUM(TrnLedger.CrAmt) <> 0)"
                sql += " ORDER BY ISNULL(MstGrp.Order1, 0), MstGrp.GrpNmE, MstLedger.LedNmE "
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@CdLed", ledcode.ToString)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    ' Index 5 is the amt column, the net of debits minus credits.
                    If Convert.ToString(dr.Item(5)) <> " " And Not IsDBNull(dr.Item(5)) Then
                        closingbal = dr.Item(5)
                    Else
                    End If
                    ' A negative net means credits exceed debits. For example, -1500 writes "1500"
                    ' and "Cr" into columns 3 and 4, while 800 writes "800" and "Dr" into columns
                    ' 5 and 6.
                    If closingbal < 0 Then
                        sheet.Cells(i, 3).value = Math.Abs(closingbal).ToString
                        sheet.Cells(i, 4).value = "Cr"
                    Else
                        sheet.Cells(i, 5).value = closingbal.ToString
                        sheet.Cells(i, 6).value = "Dr"

                    End If
                End If
            End If
        Next
        ' Only the reader from the last query is still open here, since each earlier one was
        ' released by the cn.Close inside the loops.
        If Not dr Is Nothing Then
            dr.Close()
        End If
        cn.Close()
        Catch
            Try
                If Not book Is Nothing Then
                    book.Close(False)
                End If
                app.Quit()
            Catch
            End Try
            Throw
        End Try
        ' The workbook is saved only when both passes finished without an exception.
        book.Save()
        Me.Cursor = Cursors.Default
        NewFile = True
        ' Failures while closing are ignored, so the cleanup below and the final message still
        ' run.
        Try
            If Not book Is Nothing Then
                book.Close()

            End If
            app.Workbooks.Close()
            app.Quit()
            If Not sheet Is Nothing Then
            End If
            If Not book Is Nothing Then
            End If
            If Not app Is Nothing Then
            End If
        Catch
        End Try
        sheet = Nothing
        book = Nothing
        app = Nothing
        ' Collecting garbage and waiting for finalizers releases the COM wrappers for the sheet,
        ' book and application, so the Excel process can end.
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
        Me.Cursor = Cursors.Default
        MsgBox("data updated")
    End Sub
    ''' <summary>
    ''' Fills worksheet 2 with the same two passes: the opening balance goes to columns 9 and 10 for
    ''' credit or 11 and 12 otherwise, and the net to columns 5 and 6 when negative or 7 and 8
    ''' otherwise.
    ''' </summary>
    Public Sub NewPl_Process()
        Dim destFile As String = "C:\Windows\Dalmetix.ini"
        Dim strFolder As String

        strFolder = Get_Desktop_Path() + ("\Balance1.xls")
        Dim NewFile As Boolean = False
        Dim ds As DataSet = Nothing
        Dim app As Excel.Application = Nothing
        Dim sheet As Excel.Worksheet
        Dim book As Excel.Workbook = Nothing
        sheet = Nothing
        app = New Excel.Application
        Try
        app.AlertBeforeOverwriting = False
        app.DisplayAlerts = False
        book = app.Workbooks.Open(strFolder)
        ' Index 2 selects the second sheet in tab order.
        sheet = CType(app.Worksheets(2), Excel.Worksheet)

        For i = 9 To 100

            ledcode = sheet.Cells(i, 18).value
            If ledcode.ToString <> 0 Then
                sql = "SELECT DISTINCT CdLed, LedNmE, OpeBal,CrDr FROM  MstLedger where CdLed=@CdLed"
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@CdLed", ledcode.ToString)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Convert.ToString(dr.Item(2)) <> " " And Not IsDBNull(dr.Item(2)) Then
                        opbal = dr.Item(2)
                    Else
                        opbal = 0
                    End If
                    If Convert.ToString(dr.Item(3)) <> " " And Not IsDBNull(dr.Item(3)) Then
                        crdr = dr.Item(3)
                    Else
                        crdr = ""
                    End If
                    ' With crdr "C" the amount lands in column 9 and "Cr" in column 10; with
                    ' anything else they go to columns 11 and 12.
                    If crdr = "C" Then
                        sheet.Cells(i, 9).value = opbal.ToString
                        sheet.Cells(i, 10).value = "Cr"
                    Else
                        sheet.Cells(i, 11).value = opbal.ToString
                        sheet.Cells(i, 12).value = "Dr"
                    End If
                End If
            End If
        Next
        For i = 9 To 100

            ledcode = sheet.Cells(i, 18).value
            If ledcode.ToString <> 0 Then

                ' Same aggregate query as the worksheet 3 pass, so the net amount sits at reader
                ' index 5.
                sql = "select MstLedger.LedNmE, MstLedger.cdled,SUM(TrnLedger.DrAmt) AS dR, SUM(TrnLedger.CrAmt) AS cR, MstGrp.GrpNmE, SUM(TrnLedger.DrAmt) - SUM(TrnLedger.CrAmt) AS amt FROM TrnLedger INNER JOIN "
                sql += " MstLedger ON TrnLedger.CdAcc = MstLedger.CdLed INNER JOIN  MstGrp ON MstLedger.CdGrp = MstGrp.CdGrp "
                sql = sql + " WHERE DATA  <> 'GRN' AND TrnLedger.LedDt <= CONVERT(DATETIME,'2012-10-10') and TrnLedger.LedDt >= CONVERT(DATETIME,'2012-04-1') and MstLedger.CdLed=@CdLed  "
                sql += " GROUP BY MstLedger.LedNmE, MstGrp.AccTyp, MstGrp.Order1, MstGrp.GrpNmE  ,MstLedger.cdled"
                sql += " HAVING(SUM(TrnLedger.DrAmt) - SUM(TrnLedger.CrAmt) <> 0)"
                sql += " ORDER BY ISNULL(MstGrp.Order1, 0), MstGrp.GrpNmE, MstLedger.LedNmE "
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@CdLed", ledcode.ToString)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Convert.ToString(dr.Item(5)) <> " " And Not IsDBNull(dr.Item(5)) Then
                        closingbal = dr.Item(5)
                    Else
                    End If
                    ' A net of -300 writes "300" and "Cr" into columns 5 and 6, and a positive net
                    ' goes to columns 7 and 8.
                    If closingbal < 0 Then
                        sheet.Cells(i, 5).value = Math.Abs(closingbal).ToString
                        sheet.Cells(i, 6).value = "Cr"
                    Else
                        sheet.Cells(i, 7).value = closingbal.ToString
                        sheet.Cells(i, 8).value = "Dr"

                    End If
                End If
            End If
        Next
        If Not dr Is Nothing Then
            dr.Close()
        End If
        cn.Close()
        Catch
            Try
                If Not book Is Nothing Then
                    book.Close(False)
                End If
                app.Quit()
            Catch
            End Try
            Throw
        End Try
        ' Reached only when both passes completed, so partial results from a failed run are never
        ' saved.
        book.Save()
        Me.Cursor = Cursors.Default
        NewFile = True
        Try
            If Not book Is Nothing Then
                book.Close()

            End If
            app.Workbooks.Close()
            app.Quit()
            If Not sheet Is Nothing Then
            End If
            If Not book Is Nothing Then
            End If
            If Not app Is Nothing Then
            End If
        Catch
        End Try
        sheet = Nothing
        book = Nothing
        app = Nothing
        ' Forces the COM objects to be released so the Excel instance does not stay running.
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
        Me.Cursor = Cursors.Default
        MsgBox("data updated")
    End Sub
    ''' <summary>
    ''' Fills worksheet 1. The opening balance goes to columns 8 and 9 for credit or 10 and 11
    ''' otherwise. For the net amount, the debit pair (columns 4 and 5) comes before the credit pair
    ''' (columns 6 and 7).
    ''' </summary>
    Public Sub balance_Process()
        Dim destFile As String = "C:\Windows\Dalmetix.ini"
        Dim strFolder As String

        strFolder = Get_Desktop_Path() + ("\Balance1.xls")
        Dim NewFile As Boolean = False
        Dim ds As DataSet = Nothing
        Dim app As Excel.Application = Nothing
        Dim sheet As Excel.Worksheet
        Dim book As Excel.Workbook = Nothing
        sheet = Nothing
        app = New Excel.Application
        Try
        app.AlertBeforeOverwriting = False
        app.DisplayAlerts = False
        book = app.Workbooks.Open(strFolder)
        ' Index 1 is the first sheet in the workbook.
        sheet = CType(app.Worksheets(1), Excel.Worksheet)

        For i = 9 To 100

            ledcode = sheet.Cells(i, 18).value
            If ledcode.ToString <> 0 Then
                sql = "SELECT DISTINCT CdLed, LedNmE, OpeBal,CrDr FROM  MstLedger where CdLed=@CdLed"
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@CdLed", ledcode.ToString)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Convert.ToString(dr.Item(2)) <> " " And Not IsDBNull(dr.Item(2)) Then
                        opbal = dr.Item(2)
                    Else
                        opbal = 0
                    End If
                    If Convert.ToString(dr.Item(3)) <> " " And Not IsDBNull(dr.Item(3)) Then
                        crdr = dr.Item(3)
                    Else
                        crdr = ""
                    End If
                    ' A credit opening balance goes to columns 8 and 9, and any other side goes to
                    ' columns 10 and 11.
                    If crdr = "C" Then
                        sheet.Cells(i, 8).value = opbal.ToString
                        sheet.Cells(i, 9).value = "Cr"
                    Else
                        sheet.Cells(i, 10).value = opbal.ToString
                        sheet.Cells(i, 11).value = "Dr"
                    End If
                End If
            End If
        Next
        For i = 9 To 100

            ledcode = sheet.Cells(i, 18).value
            If ledcode.ToString <> 0 Then

                ' Same aggregate query as the other procedures; ledgers with a zero net return no
                ' row and their cells are left as they were.
                sql = "select MstLedger.LedNmE, MstLedger.cdled,SUM(TrnLedger.DrAmt) AS dR, SUM(TrnLedger.CrAmt) AS cR, MstGrp.GrpNmE, SUM(TrnLedger.DrAmt) - SUM(TrnLedger.CrAmt) AS amt FROM TrnLedger INNER JOIN "
                sql += " MstLedger ON TrnLedger.CdAcc = MstLedger.CdLed INNER JOIN  MstGrp ON MstLedger.CdGrp = MstGrp.CdGrp "
                sql = sql + " WHERE DATA  <> 'GRN' AND TrnLedger.LedDt <= CONVERT(DATETIME,'2012-10-10') and TrnLedger.LedDt >= CONVERT(DATETIME,'2012-04-1') and MstLedger.CdLed=@CdLed  "
                sql += " GROUP BY MstLedger.LedNmE, MstGrp.AccTyp, MstGrp.Order1, MstGrp.GrpNmE  ,MstLedger.cdled"
                sql += " HAVING(SUM(TrnLedger.DrAmt) - SUM(TrnLedger.CrAmt) <> 0)"
                sql += " ORDER BY ISNULL(MstGrp.Order1, 0), MstGrp.GrpNmE, MstLedger.LedNmE "
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@CdLed", ledcode.ToString)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Convert.ToString(dr.Item(5)) <> " " And Not IsDBNull(dr.Item(5)) Then
                        closingbal = dr.Item(5)
                    Else
                    End If
                    ' Unlike the other two sheets, credit nets are written to the right of debit
                    ' nets here. For example, -450 puts "450" and "Cr" in columns 6 and 7.
                    If closingbal < 0 Then
                        sheet.Cells(i, 6).value = Math.Abs(closingbal).ToString
                        sheet.Cells(i, 7).value = "Cr"
                    Else
                        sheet.Cells(i, 4).value = closingbal.ToString
                        sheet.Cells(i, 5).value = "Dr"

                    End If
                End If
            End If
        Next
        If Not dr Is Nothing Then
            dr.Close()
        End If
        cn.Close()
        Catch
            Try
                If Not book Is Nothing Then
                    book.Close(False)
                End If
                app.Quit()
            Catch
            End Try
            Throw
        End Try
        ' Saves the updated workbook in place at the same desktop path it was opened from.
        book.Save()
        Me.Cursor = Cursors.Default
        NewFile = True
        Try
            If Not book Is Nothing Then
                book.Close()

            End If
            app.Workbooks.Close()
            app.Quit()
            If Not sheet Is Nothing Then
            End If
            If Not book Is Nothing Then
            End If
            If Not app Is Nothing Then
            End If
        Catch
        End Try
        sheet = Nothing
        book = Nothing
        app = Nothing
        ' Releases the COM references so the Excel process can exit before the message box
        ' appears.
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
        Me.Cursor = Cursors.Default
        MsgBox("data updated")
    End Sub

End Class
End Namespace
