' Builds the rows of the trial balance, trading account, profit and loss account and balance sheet
' in a shared temp table, one set of rows per user host. Proc_Treding clears that user's rows and
' runs a grouped ledger query for the chosen report. It pre-creates numbered blank rows, then
' fills their debit-side and credit-side columns using two independent row counters. The
' form-level iProfit and iLoss carry the trading result into the profit and loss run, and that
' result into the balance sheet run. The button handler therefore resets them and calls the report
' types in that fixed order.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_TrialBalance
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Typ selects the report: TRIAL, TR, PL or BL. Ledgers whose net amount is positive go to the
    ''' dr columns and the rest to the cr columns. Each side is grouped under bold group headers and
    ''' ends each group with a bold subtotal row.
    ''' </summary>
    Sub Proc_Treding(ByVal Typ As String)
        Dim i As Integer
        Dim veName As String
        Dim VeName1 As String
        Dim veAmt As Double
        Dim veAmt1 As Double
        Dim dr As String
        Dim k As Integer
        Dim gtr As Double
        Dim gbl As Double
        Dim rs1 As ADODB.Recordset
        ' Appended to every update and delete so they touch only this user host's rows.
        ' Apostrophes are doubled so the host name stays a single SQL string literal.
        Dim uh As String = " AND userhost = '" & Replace(iUser_Host, "'", "''") & "'"


        ' Clears this user host's previous run so the pre-created autono rows below start empty.
        cn1.Execute(" delete from tempdb.dbo.Rpt_TredingAc where userhost  = '" & Replace(iUser_Host, "'", "''") & "'")

            i = 1
            k = 1
            ' Common filter for all report types: rows with DATA 'GRN' are excluded, and ledger
            ' dates must fall between the two pickers, both ends inclusive.
            dr = " WHERE DATA  <> 'GRN' AND " & _
                  "TrnLedger.LedDt <= CONVERT(DATETIME,'" & VB6.Format(dtpickerto.Value, "yyyy-mmm-dd") & "') AND TrnLedger.LedDt >= CONVERT(DATETIME,'" & VB6.Format(dtpickerfrom.Value, "yyyy-mmm-dd") & "') "
        If Typ = "TRIAL" Then
            If ChkOpnOnly.Checked = True Then
                ' When the box is ticked, the trial balance is limited to opening entries.
                dr = dr & " and etyp='OPN' "
            End If
            t2 = " Trial Balnce as at " & VB6.Format(dtpickerto.Value, "dd-mm-yyyy")
            ' Trial balance takes every group type. HAVING drops ledgers that net to zero, so
            ' every row reaching the loop has a nonzero amt.
            sql = " select MstLedger.LedNmE, " & _
                  "SUM(TrnLedger.DrAmt) AS dR, " & _
                  "SUM(TrnLedger.CrAmt) AS cR, " & _
                  "MstGrp.GrpNmE, " & _
                  "SUM(TrnLedger.DrAmt) - SUM(TrnLedger.CrAmt) AS amt " & _
                  "FROM TrnLedger " & _
                  "INNER JOIN " & _
                  " MstLedger ON TrnLedger.CdAcc = MstLedger.CdLed " & _
                  "INNER JOIN " & _
                  " MstGrp ON MstLedger.CdGrp = MstGrp.CdGrp " & dr & _
                  " GROUP BY MstLedger.LedNmE, MstGrp.AccTyp, MstGrp.Order1, MstGrp.GrpNmE " & _
                  " HAVING SUM(TrnLedger.DrAmt) - SUM(TrnLedger.CrAmt) <>0 " & _
                  " ORDER BY ISNULL(MstGrp.Order1, 0), MstGrp.GrpNmE, MstLedger.LedNmE "
        End If
        If Typ = "TR" Then
            t2 = " Trading A/c as at " & VB6.Format(dtpickerto.Value, "dd-mm-yyyy")
            ' Same query, limited to groups with AccTyp 'tr'.
            sql = " select MstLedger.LedNmE, " & _
                  "SUM(TrnLedger.DrAmt) AS dR, " & _
                  "SUM(TrnLedger.CrAmt) AS cR, " & _
                  "MstGrp.GrpNmE, " & _
                  "SUM(TrnLedger.DrAmt) - SUM(TrnLedger.CrAmt) AS amt " & _
                  "FROM TrnLedger " & _
                  "INNER JOIN " & _
                  " MstLedger ON TrnLedger.CdAcc = MstLedger.CdLed " & _
                  "INNER JOIN " & _
                  "MstGrp ON MstLedger.CdGrp = MstGrp.CdGrp " & dr & _
                  " GROUP BY MstLedger.LedNmE, MstGrp.AccTyp, MstGrp.Order1, MstGrp.GrpNmE " & _
                  " HAVING (MstGrp.AccTyp = 'tr') AND " & _
                  "SUM(TrnLedger.DrAmt) - SUM(TrnLedger.CrAmt) <>0 " & _
                  " ORDER BY ISNULL(MstGrp.Order1, 0), MstGrp.GrpNmE, MstLedger.LedNmE "
        End If
        If Typ = "BL" Then
            ' Balance sheet negates amt and swaps the dR/cR aliases. Ledgers with credit balances
            ' therefore come out positive and land on the dr side, and debit balances land on the
            ' cr side. t2 is not set here, so it keeps its value from the previous call.
            sql = " select MstLedger.LedNmE, " & _
                  "SUM(TrnLedger.DrAmt) AS cR, " & _
                  "SUM(TrnLedger.CrAmt) AS dR, " & _
                  "MstGrp.GrpNmE, " & _
                  "(SUM(TrnLedger.DrAmt) - SUM(TrnLedger.CrAmt))*-1 AS amt " & _
                  "FROM TrnLedger " & _
                  "INNER JOIN " & _
                  " MstLedger ON TrnLedger.CdAcc = MstLedger.CdLed " & _
                  "INNER JOIN " & _
                  " MstGrp ON MstLedger.CdGrp = MstGrp.CdGrp " & dr & _
                  " GROUP BY MstLedger.LedNmE, MstGrp.AccTyp, " & _
                  " MstGrp.Order1, MstGrp.GrpNmE " & _
                  " HAVING (MstGrp.AccTyp = 'BL') " & _
                  " AND SUM(TrnLedger.DrAmt) - SUM(TrnLedger.CrAmt) <> 0 " & _
                  " ORDER BY ISNULL(MstGrp.Order1, 0), MstGrp.GrpNmE, MstLedger.LedNmE "
        End If
        If Typ = "PL" Then
            t2 = "Profit & Loss A/c " & VB6.Format(dtpickerto.Value, "dd-mm-yyyy")
            ' Profit and loss uses groups with AccTyp 'pL'.
            sql = " select MstLedger.LedNmE, " & _
                  "SUM(TrnLedger.DrAmt) AS dR, " & _
                  "SUM(TrnLedger.CrAmt) AS cR, " & _
                  "MstGrp.GrpNmE, " & _
                  "SUM(TrnLedger.DrAmt) - SUM(TrnLedger.CrAmt) AS amt " & _
                  "FROM TrnLedger " & _
                  "INNER JOIN " & _
                  " MstLedger ON TrnLedger.CdAcc = MstLedger.CdLed " & _
                  "INNER JOIN " & _
                  " MstGrp ON MstLedger.CdGrp = MstGrp.CdGrp " & dr & _
                  " GROUP BY MstLedger.LedNmE, MstGrp.AccTyp, " & _
                  " MstGrp.Order1, MstGrp.GrpNmE " & _
                  " HAVING (MstGrp.AccTyp = 'pL')" & _
                  " AND SUM(TrnLedger.DrAmt) - SUM(TrnLedger.CrAmt) <> 0" & _
                  " ORDER BY ISNULL(MstGrp.Order1, 0), MstGrp.GrpNmE, MstLedger.LedNmE "
        End If
        rs1 = New ADODB.Recordset
        With rs1
            .Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Typ = "TR" Or Typ = "TRIAL" Then
                ' Pre-creates blank rows so the loop can fill them by update. Each ledger uses one
                ' row and each group adds a header and a subtotal row, so one side never needs
                ' more than three rows per record. The extra 10 cover the balancing line. For
                ' example, 4 records create autono 1 to 22.
                For i = 1 To .RecordCount * 3 + 10
                    cn1.Execute(" insert into tempdb.dbo.Rpt_TredingAc (autono,userhost) values (" & i.ToString & ",'" & Replace(iUser_Host, "'", "''") & "')")
                Next
            ElseIf Typ = "PL" Then
                ' The trading result from the previous TR call becomes row 1: a profit goes on the
                ' cr side, otherwise a loss goes on the dr side. The other figure is zeroed so the
                ' net calculation below adds only one of them. When both are 0, the loss branch
                ' writes a zero loss row.
                If iProfit > iLoss Then
                    cn1.Execute(" insert into tempdb.dbo.Rpt_TredingAc (crlednm,cr,autono,userhost) values ('<b>Gross Profit  From Trading A/C</b>'," & iProfit.ToString & ",1,'" & Replace(iUser_Host, "'", "''") & "')")
                    iLoss = 0
                Else
                    cn1.Execute(" insert into tempdb.dbo.Rpt_TredingAc (drlednm,dr,autono,userhost) values ('<b>Gross Loss  From Trading A/C</b>'," & iLoss.ToString & ",1,'" & Replace(iUser_Host, "'", "''") & "')")
                        iProfit = 0
                End If
                    For i = 2 To .RecordCount * 3 + 10
                        cn1.Execute(" insert into tempdb.dbo.Rpt_TredingAc (autono,userhost) values (" & i.ToString & ",'" & Replace(iUser_Host, "'", "''") & "')")
                    Next
            ElseIf Typ = "BL" Then
                ' The net result from the PL call becomes row 1; a profit goes on the dr side,
                ' next to the credit balances. Ties, including both zero, take the Net Loss
                ' branch.
                If iProfit > iLoss Then
                    cn1.Execute(" insert into tempdb.dbo.Rpt_TredingAc (drlednm,dr,autono,userhost) values ('<b>Net Profit  From PL A/C</b>'," & iProfit.ToString & ",1,'" & Replace(iUser_Host, "'", "''") & "')")
                Else
                    cn1.Execute(" insert into tempdb.dbo.Rpt_TredingAc (crlednm,cr,autono,userhost) values ('<b>Net Loss  From PL A/C</b>'," & iLoss.ToString & ",1,'" & Replace(iUser_Host, "'", "''") & "')")
                End If
                For i = 2 To .RecordCount * 3 + 10
                    cn1.Execute(" insert into tempdb.dbo.Rpt_TredingAc (autono,userhost) values (" & i.ToString & ",'" & Replace(iUser_Host, "'", "''") & "')")
                Next
            End If

            i = 1
            k = 1
            VeName = ""
            VeName1 = ""
            veAmt1 = 0
            veAmt = 0
            ' Row 1 holds the carried figure for PL and BL and is left blank for the trial
            ' balance, so both counters start at 2 except for TR.
            If Typ <> "TR" Then
                i = 2
                k = 2
            End If

            ' k is the next free row on the dr side and i the next on the cr side. They advance
            ' independently, so one row may hold a dr ledger and an unrelated cr ledger.
            Do While .EOF = False
                If .Fields("AMT").Value > 0 Then
                    ' On a group change, the previous group's subtotal is written in bold into the
                    ' dr amount of the row after its last ledger. The new group's bold header then
                    ' takes the following row.
                    If VeName1 <> .Fields("GrpNmE").Value Then
                        If veAmt1 <> 0 Then
                            sql = " update tempdb.dbo.Rpt_TredingAc set dr = '<b>" & VB6.Format(veAmt1, "0.00") & "</b>' where autono = " & k.ToString & uh
                            cn1.Execute(sql)
                            k = k + 1
                        End If
                        sql = " update tempdb.dbo.Rpt_TredingAc set drlednm = '<b>" + Replace(.Fields("GrpNmE").Value & "", "'", "''") + "</b>' where autono = " + k.ToString & uh
                        cn1.Execute(sql)
                        k = k + 1
                        veAmt1 = 0
                    End If
                    VeName1 = .Fields("GrpNmE").Value
                    sql = " update tempdb.dbo.Rpt_TredingAc set drlednm = '" + Replace(.Fields("LedNmE").Value & "", "'", "''") + "',dr = " + Abs(.Fields("AMT").Value).ToString + " where autono = " + k.ToString & uh
                    cn1.Execute(sql)
                    k = k + 1
                    veAmt1 = veAmt1 + Abs(.Fields("AMT").Value)
                    ' gbl accumulates every dr-side amount for the final balancing; the double
                    ' plus is just a unary plus.
                    gbl = gbl + +Abs(.Fields("AMT").Value)
                Else
                    ' Mirror of the dr branch for negative amt, using i, veAmt and gtr. veName and
                    ' VeName are one variable because Visual Basic names are case-insensitive.
                    If veName <> .Fields("GrpNmE").Value Then
                        If VeAmt <> 0 Then
                            sql = " update tempdb.dbo.Rpt_TredingAc set cr = '<b>" & VB6.Format(veAmt, "0.00") & "</b>' where autono = " & i.ToString & uh
                            cn1.Execute(sql)
                            i = i + 1
                        End If
                        sql = " update tempdb.dbo.Rpt_TredingAc set crlednm = '<b>" + Replace(.Fields("GrpNmE").Value & "", "'", "''") + "</b>' where autono = " + i.ToString & uh
                        cn1.Execute(sql)
                        i = i + 1
                        VeAmt = 0
                    End If
                    veName = .Fields("GrpNmE").Value
                    sql = " update tempdb.dbo.Rpt_TredingAc set crlednm = '" + Replace(.Fields("LedNmE").Value & "", "'", "''") + "',cr = " + Abs(.Fields("AMT").Value).ToString + " where autono = " + i.ToString & uh
                    cn1.Execute(sql)
                    veAmt = veAmt + Abs(.Fields("AMT").Value)
                    gtr = gtr + Abs(.Fields("AMT").Value)
                    i = i + 1
                End If
                .MoveNext()
            Loop
        End With
        rs1.Close()
        ' Writes the last group's subtotal on each side, since the loop writes a subtotal only
        ' when a new group starts.
        If veAmt1 <> 0 Then
            sql = " update tempdb.dbo.Rpt_TredingAc set dr = '<b>" & VB6.Format(veAmt1, "0.00") & "</b>' where autono = " & k.ToString & uh
            cn1.Execute(sql)
            k = k + 1
        End If
        If VeAmt <> 0 Then
            sql = " update tempdb.dbo.Rpt_TredingAc set cr = '<b>" & VB6.Format(veAmt, "0.00") & "</b>' where autono = " & i.ToString & uh
            cn1.Execute(sql)
            i = i + 1
        End If

        ' Trims the unused pre-created rows, keeping the row after the longer side plus the
        ' balancing row. For example, with k = 7 and i = 5, rows above 9 are deleted and the
        ' balancing line goes in row 8.
        sql = " DELETE  from tempdb.dbo.Rpt_TredingAc WHERE autono > " & IIf(k > i, k + 2, i + 2).ToString & uh
        cn1.Execute(sql)
        If Typ = "TR" Then
            ' A dr total above the cr total is a gross loss, written on the cr side; otherwise the
            ' gross profit, possibly 0, goes on the dr side. For example, gbl 1000 and gtr 1300
            ' give iProfit 300, which feeds the next PL call.
            If gbl > gtr Then
                iLoss = gbl - gtr
                iProfit = 0
                sql = " update tempdb.dbo.Rpt_TredingAc  set crlednm = '<b>Gross Loss</b>',cr = '" & VB6.Format(iLoss, "0.00") & "' where autono = " & IIf(k > i, k + 1, i + 1).ToString & uh
                cn1.Execute(sql)
            Else
                iLoss = 0
                iProfit = gtr - gbl
                sql = " update tempdb.dbo.Rpt_TredingAc set drlednm = '<b>Gross Profit</b>',dr = '" & VB6.Format(iProfit, "0.00") & "' where autono = " & IIf(k > i, k + 1, i + 1).ToString & uh
                cn1.Execute(sql)
            End If
        End If

        If Typ = "PL" Then
            ' The carried gross figure is added to its own side; one of iProfit and iLoss is
            ' already 0. For example, gross profit 300 with dr 500 and cr 100 gives 500 > 400, a
            ' net loss of 100.
            If gbl + iLoss > gtr + iProfit Then
                iLoss = gbl + iLoss - (gtr + iProfit)
                iProfit = 0
                sql = " update tempdb.dbo.Rpt_TredingAc  set crlednm = '<b>Net Loss</b>',cr = '" & VB6.Format(iLoss, "0.00") & "' where autono = " & IIf(k > i, k + 1, i + 1).ToString & uh
                cn1.Execute(sql)
            Else
                    iProfit = gtr + iProfit - (gbl + iLoss)
                    iLoss = 0
                    sql = " update tempdb.dbo.Rpt_TredingAc set drlednm = '<b>Net Profit</b>',dr = '" & VB6.Format(iProfit, "0.00") & "' where autono = " & IIf(k > i, k + 1, i + 1).ToString & uh
                    cn1.Execute(sql)
            End If
        End If
     If Typ = "BL" Or Typ = "TRIAL" Then
            ' Shows a Difference line only when the sides disagree; an equal result writes
            ' nothing. For the trial balance alone, both carried figures are 0 after the button
            ' reset. iLoss or iProfit is overwritten with the difference.
            If gbl + iProfit > gtr + iLoss Then
                iLoss = gbl + iProfit - (gtr + iLoss)
                sql = " update tempdb.dbo.Rpt_TredingAc  set crlednm = '<b>Diffrence</b>',cr = '" & VB6.Format(iLoss, "0.00") & "' where autono = " & IIf(k > i, k + 1, i + 1).ToString & uh
                cn1.Execute(sql)
            Else
                If gbl + iProfit <> gtr + iLoss Then
                    iProfit = gtr + iLoss - (gbl + iProfit)
                    sql = " update tempdb.dbo.Rpt_TredingAc set drlednm = '<b>Diffrence</b>',dr = '" & VB6.Format(iProfit, "0.00") & "' where autono = " & IIf(k > i, k + 1, i + 1).ToString & uh
                    cn1.Execute(sql)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the carried figures, then runs the report types in dependency order. PL needs TR's
    ''' gross result and BL needs PL's net result, so the later options rerun the earlier ones. Each
    ''' call clears this user's rows first, so the temp table holds only the last type run.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnprint1.Click


        iProfit = 0
        iLoss = 0
        If RBTrial.Checked = True Then
            Proc_Treding("TRIAL")
        End If
        If RbTreding.Checked = True Then
            Proc_Treding("TR")
        End If
        If RbPL.Checked = True Then
            Proc_Treding("TR")
            Proc_Treding("PL")
        End If
        If RbBL.Checked = True Then
            Proc_Treding("TR")
            Proc_Treding("PL")
            Proc_Treding("BL")
        End If
        Proc_ListTRPLBL()


    End Sub

End Class
End Namespace
