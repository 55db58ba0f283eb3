' Implements the purchase order form's quantity editing and its search panel. Pressing Enter in
' the editor txtpomsf2 checks a quantity typed into msf2 against the approved quantity. It then
' writes the balance and totals into msf2, MSF3 and the current msf row. searching turns the
' checked filter boxes and sort radio buttons into WHERE, HAVING and ORDER BY text, and builds the
' shared cmd on the shared connection cn. It then hands off to findrecords, which reads the
' results into DGV and a grand total, while the checkbox handlers clear, enable or disable each
' filter's inputs.
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each key is first passed through onlynumber and replaced by its result. Only Enter (13)
    ''' commits the text, and only a commit while msf2 is on column 12 triggers the recalculation
    ''' below.
    ''' </summary>
    Private Sub txtpomsf2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpomsf2.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtpomsf2))
        If Asc(e.KeyChar) = 13 Then
            Dim i, j, ql, val2, newbal, finaltot, v1 As Double
            Dim cno, trow As Integer
            ' Writes the typed text into msf2's current cell first, so the column 12 reads below
            ' see the new value.
            msf2.Text = txtpomsf2.Text
            If msf2.Col = 12 Then
                val2 = Val(msf2.TextMatrix(msf2.Row, 12))
                ' Column 6 holds the approved quantity, and the string is converted for a numeric
                ' comparison. On rejection the editor is cleared and the method returns before any
                ' balance or total is touched.
                If val2 > msf2.TextMatrix(msf2.Row, 6) Then
                    MsgBox("You Cant't Enter More Than Approved Qty", MsgBoxStyle.OkOnly, MsgTitle)
                    txtpomsf2.Text = ""
                    Exit Sub
                End If
                trow = 1
                newbal = 0.0
                ' Sums column 12 over rows 1 to Rows - 2, skipping row 0 and the last row. The msf
                ' column 14 cell is rewritten on each pass, so after the loop it holds the full
                ' sum; quantities 3, 4 and 5 leave 12.
                For trow = 1 To msf2.Rows - 2
                    v1 = Val(msf2.TextMatrix(trow, 12))
                    newbal = newbal + v1
                    msf.TextMatrix(msf.Row, 14) = newbal.ToString
                Next

                i = Val(msf2.TextMatrix(msf2.Row, 6))
                cno = msf2.TextMatrix(msf2.Row, 0)   '=======INEnTNO=========
                ql = Val(msf2.TextMatrix(msf2.Row, 12))
                ' Balance is approved (column 6) minus entered (column 12), stored in column 8;
                ' approved 10 and entered 4 gives 6.
                j = i - ql
                msf2.TextMatrix(msf2.Row, 8) = j.ToString

                Dim v As Integer
                ' Every MSF3 row whose column 0 matches this row's column 0 value gets the entered
                ' quantity in column 3, not just the first match.
                For v = 1 To MSF3.Rows - 2
                    If MSF3.TextMatrix(v, 0) = cno Then
                        MSF3.TextMatrix(v, 3) = ql.ToString
                    End If
                Next v

                ' When msf columns 6 and 13 hold the same text, the column 14 total goes straight
                ' into column 7. Otherwise column 7 gets the total divided by column 9, rounded to
                ' two places (25 / 4 gives 6.25). It gets 0 when column 9 is zero or blank, which
                ' avoids dividing by zero.
                If msf.TextMatrix(msf.Row, 6) = msf.TextMatrix(msf.Row, 13) Then
                    finaltot = Val(msf.TextMatrix(msf.Row, 14))
                    msf.TextMatrix(msf.Row, 7) = finaltot.ToString
                Else
                    Dim c, p, cl As Double
                    c = Val(msf.TextMatrix(msf.Row, 9))
                    p = Val(msf.TextMatrix(msf.Row, 14))
                    If (c <> 0 Or c <> 0) Then
                        cl = Format(Val(p / c), "0.00")
                        msf.TextMatrix(msf.Row, 7) = cl.ToString
                    Else
                        msf.TextMatrix(msf.Row, 7) = 0
                    End If
                End If
                ' SetTextBox is called only after the editor is hidden and msf's current cell has
                ' moved to column 16 on the same row.
                txtpomsf2.Visible = False
                msf.Col = 16
                msf.Row = msf.Row
                SetTextBox()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds and runs the search query from the filter panel. del collects WHERE conditions, sel
    ''' the HAVING condition on the summed line amount, and strgrp the ORDER BY. Each condition
    ''' added to del repeats the IsEditDel = 'C' and branch restriction, so any combination keeps
    ''' both. Typed values go in as parameters; only the amount operator is placed into the SQL
    ''' text.
    ''' </summary>
    Sub searching()
        Dim del, sel As String
        g = 1
        Dim strgrp As String
        sel = ""
        del = ""
        strgrp = ""
        Dim amtval As String = ""

        Dim newdt1, newdt2 As String
        ' Both picker values are reformatted as day/abbreviated month/year strings and passed
        ' later as @FromDate and @ToDate.
        newdt1 = VB6.Format(dtprickerfrom.Text, "dd/mmm/yyyy")
        newdt2 = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        If chkpono.Checked Then
            ' The filter can use the series only, the PO number only, or both. With neither, del
            ' stays empty and the check further down stops the search with a message.
            If txtsearchseries.Text <> "" And txtsearchpono.Text = "" Then
                del = " where Series=@Series and dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno=@Branchno"
            ElseIf txtsearchseries.Text = "" And txtsearchpono.Text <> "" Then
                del = " where CdPoNo=@PoNo and dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno=@Branchno"
            ElseIf txtsearchseries.Text <> "" And txtsearchpono.Text <> "" Then
                del = " where Series=@Series and CdPoNo=@PoNo and dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno=@Branchno"
            Else
                del = ""
            End If
        End If
        ' Adds the party-name condition, either starting the WHERE clause or appending to it with
        ' AND.
        If chkpartynm.Checked Then
            If gridsearchpartynm.TextBox1.Text <> "" Then
                If del = "" Then
                    del = " where dbo.MstLedger.LedNmE=@PartyName and dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno=@Branchno"
                Else
                    del = del & " and dbo.MstLedger.LedNmE=@PartyName AND dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno=@Branchno"
                End If
            End If
        End If
        If chkpoamt.Checked Then
            If txtsearchamt.Text <> "" Then
                ' Splits an operator prefix from the number. The operator is the first character,
                ' widened to two when the second is '=' or the pair is '<>', so it is one of <, >,
                ' <=, >= or <>. For example '>=500' gives '>=' and amtval '500'. Input shorter
                ' than three characters, such as '>5', is rejected.
                If txtsearchamt.Text.StartsWith("<") Or txtsearchamt.Text.StartsWith(">") Then
                    If txtsearchamt.Text.Length < 3 Then
                        MsgBox("Enter Amount", MsgBoxStyle.OkOnly, MsgTitle)
                        txtsearchamt.Focus()
                        Exit Sub
                    Else
                        Dim amtop As String = txtsearchamt.Text.Substring(0, 1)
                        If txtsearchamt.Text.Substring(1, 1) = "=" Or txtsearchamt.Text.Substring(0, 2) = "<>" Then
                            amtop = txtsearchamt.Text.Substring(0, 2)
                        End If
                        amtval = txtsearchamt.Text.Substring(amtop.Length)
                        If sel = "" Then
                            sel = " HAVING(SUM(dbo.TrnPOL.Amt) " & amtop & " @Amt)"
                        Else
                            sel = sel & " HAVING(SUM(dbo.TrnPOL.Amt) " & amtop & " @Amt"
                        End If
                    End If
                Else
                    If txtsearchamt.Text.Length < 1 Then
                        MsgBox("Enter Amount", MsgBoxStyle.OkOnly, MsgTitle)
                        txtsearchamt.Focus()
                        Exit Sub
                    Else
                        ' Without an operator, the summed amount must equal the value exactly.
                        amtval = txtsearchamt.Text
                        If sel = "" Then
                            sel = " HAVING(SUM(dbo.TrnPOL.Amt)= @Amt)"
                        Else
                            sel = sel & " HAVING(SUM(dbo.TrnPOL.Amt)= @Amt"
                        End If
                    End If
                End If
            End If
        End If
        ' Date range filter, inclusive at both ends because BETWEEN is used; it is skipped when
        ' either picker text is empty.
        If chkdatewise.Checked Then
            If dtpickerto.Text <> "" And dtprickerfrom.Text <> "" Then
                If del = "" Then
                    del = " where PODate between @FromDate and @ToDate and dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno=@Branchno"
                Else
                    del = del & " and PODate between @FromDate and @ToDate and dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno=@Branchno"
                End If
            End If
        End If

        ' Each sort radio button produces an ORDER BY on its column, ascending when rbascending is
        ' checked and descending otherwise.
        If rbdtnpono.Checked Then
            If strgrp = "" Then
                If rbascending.Checked Then
                    strgrp = " order by Series,CdPoNo asc"
                Else
                    strgrp = " order by Series, CdPoNo desc"
                End If
            Else
                If rbascending.Checked Then
                    strgrp = strgrp & " order by Series,CdPoNo asc"
                Else
                    strgrp = strgrp & " order by Series,CdPoNo desc"
                End If
            End If
        End If


        If rbdtnpodate.Checked Then
            If strgrp = "" Then
                If rbascending.Checked Then
                    strgrp = " order by PODate asc"
                Else
                    strgrp = " order by PODate desc"
                End If
            Else
                If rbascending.Checked Then
                    strgrp = " order by PODate asc"
                Else
                    strgrp = strgrp & " order by PODate desc"
                End If
            End If
        End If
        If rbdtnparty.Checked Then
            If strgrp = "" Then
                If rbascending.Checked Then
                    strgrp = " order by dbo.MstLedger.LedNmE asc"
                Else
                    strgrp = " order by dbo.MstLedger.LedNmE desc"
                End If
            Else
                If rbascending.Checked Then
                    strgrp = strgrp & " order by dbo.MstLedger.LedNmE asc"
                Else
                    strgrp = strgrp & " order by dbo.MstLedger.LedNmE desc"
                End If
            End If
        End If

        ' cn is closed here because findrecords opens it again, and SqlConnection.Open throws when
        ' the connection is already open.
        cn.Close()
        ' These checks run after the clauses are built but before cmd is replaced, so a failed
        ' check leaves the previous cmd and the grid as they were.
        If chkpono.Checked And txtsearchseries.Text = "" And txtsearchpono.Text = "" Then
            MsgBox("Enter The Series or IndentNo", MsgBoxStyle.OkOnly, MsgTitle)
            txtsearchseries.Focus()
            Exit Sub
        End If

        If chkpartynm.Checked And gridsearchpartynm.TextBox1.Text = "" Then
            MsgBox("Enter The Party Name", MsgBoxStyle.OkOnly, MsgTitle)
            gridsearchpartynm.TextBox1.Focus()
            Exit Sub
        End If

        If chkpoamt.Checked And txtsearchamt.Text = "" Then
            MsgBox("Enter The Amount", MsgBoxStyle.OkOnly, MsgTitle)
            txtsearchamt.Focus()
            Exit Sub
        End If
        If chkpoamt.Checked Then
            ' Rejects an amount containing '=' without '<' or '>', such as '=500'. A bare number
            ' like '500' passes and is matched exactly.
            If txtsearchamt.Text.Contains("=") And Not txtsearchamt.Text.Contains(">") And Not txtsearchamt.Text.Contains("<") Then
                MsgBox("Please Use Only >,>=,<=,<=  Sign", MsgBoxStyle.OkOnly, MsgTitle)
                txtsearchamt.Focus()
                Exit Sub
            End If
        End If
        ' With any filter checked, a default WHERE keeps the IsEditDel and branch restriction even
        ' when only the amount filter applies, since that filter lives in HAVING. Rows are grouped
        ' per purchase order header, with the TrnPOL line amounts summed.
        If chkpono.Checked = True Or chkpartynm.Checked = True Or chkdatewise.Checked = True Or chkpoamt.Checked = True Then
            If del = "" Then
                del = " WHERE dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno=@Branchno"
            End If
            cmd = New SqlClient.SqlCommand("SELECT dbo.TrnPurchaseOrder.CdPoNo, dbo.TrnPurchaseOrder.Series, dbo.MstLedger.LedNmE AS partyname,dbo.TrnPurchaseOrder.PODate, SUM(dbo.TrnPOL.Amt) AS Amt, dbo.TrnPurchaseOrder.EntNo " & _
                                       "FROM dbo.TrnPurchaseOrder INNER JOIN dbo.TrnPOL ON dbo.TrnPurchaseOrder.EntNo = dbo.TrnPOL.EntNo INNER JOIN dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed " & del & " GROUP BY dbo.TrnPurchaseOrder.CdPoNo, dbo.TrnPurchaseOrder.Series, dbo.TrnPurchaseOrder.CdPartyNm, dbo.TrnPurchaseOrder.PODate,dbo.TrnPurchaseOrder.EntNo, dbo.MstLedger.LedNmE" & sel & strgrp, cn)
        Else

            ' With no filter checked, the query lists every order of the branch with IsEditDel
            ' 'C', sorted by strgrp and without any HAVING.
            cmd = New SqlClient.SqlCommand("SELECT dbo.TrnPurchaseOrder.CdPoNo, dbo.TrnPurchaseOrder.Series, dbo.MstLedger.LedNmE AS partyname, dbo.TrnPurchaseOrder.PODate," & _
                                              "SUM(dbo.TrnPOL.Amt) AS Amt, dbo.TrnPurchaseOrder.EntNo FROM dbo.TrnPurchaseOrder INNER JOIN " & _
                                       "dbo.TrnPOL ON dbo.TrnPurchaseOrder.EntNo = dbo.TrnPOL.EntNo INNER JOIN dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed WHERE dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno=@Branchno " & _
                                       "GROUP BY dbo.TrnPurchaseOrder.CdPoNo, dbo.TrnPurchaseOrder.Series, dbo.TrnPurchaseOrder.CdPartyNm, dbo.TrnPurchaseOrder.PODate,dbo.TrnPurchaseOrder.EntNo, dbo.MstLedger.LedNmE" & strgrp, cn)

        End If
        ' All seven parameters are added every time, whether or not the built text refers to them.
        ' An empty amount becomes 0 through Val.
        cmd.Parameters.AddWithValue("@Series", txtsearchseries.Text)
        cmd.Parameters.AddWithValue("@PoNo", txtsearchpono.Text)
        cmd.Parameters.AddWithValue("@PartyName", gridsearchpartynm.TextBox1.Text)
        cmd.Parameters.AddWithValue("@FromDate", newdt1)
        cmd.Parameters.AddWithValue("@ToDate", newdt2)
        cmd.Parameters.AddWithValue("@Amt", Val(amtval))
        cmd.Parameters.AddWithValue("@Branchno", branchno)

        Call findrecords()
    End Sub

    ''' <summary>
    ''' Runs the shared cmd on cn and refills DGV with one row per record, in five cells: series
    ''' with PO number, party name, date, amount and entry number. dppametno is the index of the row
    ''' just added, which equals the count of records read so far because DGV is cleared first.
    ''' </summary>
    Sub findrecords()
        cn.Open()
        Dim grandTotal, famt As Double
        Dim tmp, dppametno As Integer
        dppametno = 0
        dr = cmd.ExecuteReader
        grandTotal = 0
        famt = 0
        tmp = 0
        Dim PO_No As String = ""
        Dim PO_Series As String = ""

        DGV.Rows.Clear()

        Do While dr.Read
            DGV.Rows.Add()
            tmp = 0
            PO_No = ""
            PO_Series = ""

            ' A value counts as present when it is neither DBNull nor a single space. GetInt64
            ' needs the column to come back as a 64-bit integer.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                PO_No = CStr(dr.GetInt64(0))
            Else
                DGV.Rows(dppametno).Cells(tmp).Value = ""
            End If

            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                PO_Series = dr.GetString(1)
            Else
                DGV.Rows(dppametno).Cells(tmp).Value = ""
            End If

            ' Cell 0 always ends up as series, two spaces, then PO number; 'A' and 12 give 'A
            ' 12'. An absent part contributes an empty string, and this write replaces the earlier
            ' blank writes to the cell.
            DGV.Rows(dppametno).Cells(tmp).Value = PO_Series + Space(2) + PO_No

            tmp = tmp + 1
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                DGV.Rows(dppametno).Cells(tmp).Value = dr.GetString(2)
            Else
                DGV.Rows(dppametno).Cells(tmp).Value = ""
            End If

            tmp = tmp + 1

            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                ' The date is shown as day/month/year with the time part dropped.
                DGV.Rows(dppametno).Cells(tmp).Value = VB6.Format(dr.GetDateTime(3).Date, "dd/mm/yyyy")
            Else
                DGV.Rows(dppametno).Cells(tmp).Value = ""
            End If
            tmp = tmp + 1
            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                ' Only amounts that are present count toward grandTotal, and GetDouble requires a
                ' float column.
                famt = dr.GetDouble(4)
                DGV.Rows(dppametno).Cells(tmp).Value = famt
                grandTotal = grandTotal + famt
            Else
                DGV.Rows(dppametno).Cells(tmp).Value = ""
            End If

            tmp = tmp + 1
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then
                DGV.Rows(dppametno).Cells(tmp).Value = dr.GetInt64(5)
            Else
                DGV.Rows(dppametno).Cells(tmp).Value = ""
            End If

            dppametno = dppametno + 1
        Loop
        ' The label shows 0.00 when no records come back.
        lblfinalamt.Text = Format(grandTotal, "0.00")
        ' Closing cn here lets the next searching call open it again.
        cn.Close()
        DGV.Focus()

    End Sub

    ''' <summary>
    ''' Checking enables the series and PO number boxes and focuses the series box. Unchecking
    ''' clears both, and the boxes remain enabled either way.
    ''' </summary>
    Private Sub chkpono_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpono.CheckedChanged
        If chkpono.Checked Then
            txtsearchpono.Enabled = True
            txtsearchseries.Enabled = True
            txtsearchseries.Focus()
        Else
            txtsearchpono.Text = ""
            txtsearchseries.Text = ""
            txtsearchpono.Enabled = True
            txtsearchseries.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Unchecking clears the party text and calls gridvis on the party control; the text box stays
    ''' enabled either way.
    ''' </summary>
    Private Sub chkpartynm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpartynm.CheckedChanged
        If chkpartynm.Checked Then
            gridsearchpartynm.TextBox1.Enabled = True
            gridsearchpartynm.TextBox1.Focus()
        Else
            gridsearchpartynm.TextBox1.Text = ""
            gridsearchpartynm.gridvis()
            gridsearchpartynm.TextBox1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Unchecking the amount filter clears its box and disables it.
    ''' </summary>
    Private Sub chkpoamt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpoamt.CheckedChanged
        If chkpoamt.Checked Then
            txtsearchamt.Enabled = True
            txtsearchamt.Focus()
        Else
            txtsearchamt.Text = ""
            txtsearchamt.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Checking enables both range pickers and focuses dtpicker. Unchecking disables the pickers
    ''' without clearing their values.
    ''' </summary>
    Private Sub chkdatewise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdatewise.CheckedChanged
        If chkdatewise.Checked Then
            dtpicker.Focus()
            dtpickerto.Enabled = True
            dtprickerfrom.Enabled = True
        Else
            dtpickerto.Enabled = False
            dtprickerfrom.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Repaints the panel through GropboxRePaint on every Paint event.
    ''' </summary>
    Private Sub maipanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles maipanel.Paint
        GropboxRePaint(maipanel)
    End Sub
End Class
End Namespace
