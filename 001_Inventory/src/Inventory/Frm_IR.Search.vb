' Searches intimation records for the form's search panel and lists the matches in the DGV grid.
' searching builds a WHERE/ORDER BY suffix from the checked filter boxes and sort radio buttons,
' checks that the required inputs are filled, picks one of two base SELECT statements and creates
' the shared cmd on the shared connection cn. addsearchparameters then binds the placeholders on
' that cmd, and findrecords runs it into the shared reader dr and fills the grid. Double-clicking
' a result reads its entry number back from the grid and loads that record, and the close button
' switches the panels back.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_IR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds strcommand in a fixed order: IR filter, department, party name, date range, then one
    ''' ORDER BY clause. Each filter starts a " where" clause when strcommand is still empty and
    ''' otherwise adds " and", so any mix of checked filters gives one valid condition chain.
    ''' </summary>
    Sub searching()

        Dim strcommand As String = ""
        Dim strqry As String
        ' Both picker values are turned into day/abbreviated-month/year text and sent to SQL as
        ' strings for the BETWEEN on IRDate. They are formatted even when the date filter is
        ' unchecked, because addsearchparameters binds them on every call.
        Dim fdate As String = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        Dim tdate As String = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")

        ' Every filter clause repeats the department, 'C' status and branch conditions. The base
        ' query used when any filter box is checked has no WHERE of its own, so those conditions
        ' must come in through strcommand.
        If chkirno.Checked = True Then
            ' Series alone, number alone, or both together choose one of three clauses. With both
            ' fields blank the IR filter adds nothing, and the validation below stops the search.
            If txtsrchserise.Text <> "" And txtsrchirno.Text = "" Then


                strcommand = strcommand & " where dbo.TrnIntimation.IRSeries=@irseries and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIntimation.IsEditDel = 'C' and TrnIntimation.Branch=@branchno " & _
                " AND dbo.TrnMIN.Branchno = @branchno And TrnMin.IsEditDel='C' "
            ElseIf txtsrchserise.Text = "" And txtsrchirno.Text <> "" Then

                strcommand = strcommand & " where dbo.TrnIntimation.CdIRNo=@irno and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIntimation.IsEditDel = 'C' and TrnIntimation.Branch=@branchno" & _
                " AND dbo.TrnMIN.Branchno = @branchno And TrnMin.IsEditDel='C' "

            ElseIf txtsrchserise.Text <> "" And txtsrchirno.Text <> "" Then

                strcommand = strcommand & " where dbo.TrnIntimation.IRSeries=@irseries and dbo.TrnIntimation.CdIRNo=@irno and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' and TrnIntimation.Branch=@branchno" & _
                                    " AND dbo.TrnMIN.Branchno = @branchno And TrnMin.IsEditDel='C' "

            Else
                strcommand = ""
            End If

        End If

        ' The department filter matches the exact name typed into the grid text box's inner
        ' TextBox1, bound as @department.
        If chkdepartment.Checked = True Then
            If Gridtxtserchdepartment.TextBox1.Text <> "" Then
                If strcommand = "" Then
                    strcommand = " where dbo.MstGen.Name=@department and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' and TrnIntimation.Branch=@branchno" & _
                                        " AND dbo.TrnMIN.Branchno = @branchno And TrnMin.IsEditDel='C' "
                Else
                    strcommand = strcommand & " and dbo.MstGen.Name=@department and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIntimation.IsEditDel = 'C' and dbo.TrnMIN.IsEditDel = 'C' AND TrnIntimation.Branch=@branchno" & _
                                        " AND dbo.TrnMIN.Branchno = @branchno And TrnMin.IsEditDel='C' "
                End If


            End If
        End If

        ' The party filter matches the ledger name LedNmE exactly, through @partyname.
        If chkpartyname.Checked = True Then
            If Gridtxtsrchpartyname.TextBox1.Text <> "" Then
                If strcommand = "" Then
                    strcommand = " where dbo.MstLedger.LedNmE=@partyname and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' and TrnIntimation.Branch=@branchno" & _
                                        " AND dbo.TrnMIN.Branchno = @branchno And TrnMin.IsEditDel='C' "

                Else
                    strcommand = strcommand & " and dbo.MstLedger.LedNmE=@partyname and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' and TrnIntimation.Branch=@branchno AND dbo.TrnMIN.Branchno = @branchno And TrnMin.IsEditDel='C' "
                End If

            End If
        End If

        ' The date filter is skipped when either picker's text is empty.
        If chkdatewise.Checked = True Then
            If dtpickerto.Text <> "" And dtpickerfrom.Text <> "" Then
                If strcommand = "" Then
                    strcommand = " where dbo.TrnIntimation.IRDate between @fdate and @tdate and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' and TrnIntimation.Branch=@branchno" & _
                                        " AND dbo.TrnMIN.Branchno = @branchno And TrnMin.IsEditDel='C' "
                Else
                    strcommand = strcommand & " and dbo.TrnIntimation.IRDate between @fdate and @tdate and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' and TrnIntimation.Branch=@branchno" & _
                                        " AND dbo.TrnMIN.Branchno = @branchno And TrnMin.IsEditDel='C' "
                End If

            End If
        End If

        ' The sort blocks only append ORDER BY and never add " where", so they must stay after all
        ' the filter blocks. When no filter is checked, strcommand holds just the ORDER BY, and it
        ' is appended to the second base query, which already has its own WHERE.
        If rbsrchirno.Checked = True Then
            If strcommand = "" Then
                ' Unless rbascending is checked, the sort is descending.
                If rbascending.Checked Then
                    strcommand = " order by dbo.TrnIntimation.CdIRNo asc"
                Else
                    strcommand = " order by dbo.TrnIntimation.CdIRNo desc"
                End If

            Else
                If rbascending.Checked Then
                    strcommand = strcommand & " order by dbo.TrnIntimation.CdIRNo asc"
                Else
                    strcommand = strcommand & " order by dbo.TrnIntimation.CdIRNo desc"

                End If
            End If

        End If

        If rbsrchdepartment.Checked = True Then
            If strcommand = "" Then
                If rbascending.Checked Then
                    strcommand = " order by dbo.MstGen.Name asc"
                Else
                    strcommand = " order by dbo.MstGen.Name desc"

                End If
            Else
                If rbascending.Checked Then
                    strcommand = strcommand & " order by dbo.MstGen.Name asc"
                Else
                    strcommand = strcommand & " order by dbo.MstGen.Name desc"

                End If

            End If
        End If

        If rbsrchpartyname.Checked = True Then
            If strcommand = "" Then
                If rbascending.Checked Then
                    strcommand = " order by dbo.MstLedger.LedNmE asc"
                Else
                    strcommand = " order by dbo.MstLedger.LedNmE desc"
                End If

            Else
                If rbascending.Checked Then
                    strcommand = strcommand & " order by dbo.MstLedger.LedNmE asc"
                Else
                    strcommand = strcommand & " order by dbo.MstLedger.LedNmE desc"
                End If
            End If

        End If

        ' Validation runs only after the clause is built. A failed check shows a message, moves
        ' focus to the empty input and returns without querying.
        If chkirno.Checked = True And txtsrchserise.Text = "" And txtsrchirno.Text = "" Then
            MsgBox("Please Enter The IR Series.", , MsgTitle)
            txtsrchserise.Focus()
        ElseIf chkirno.Checked = True And txtsrchirno.Text = "" And txtsrchserise.Text = "" Then
            MsgBox("Please Enter The IR No.", , MsgTitle)
            txtsrchirno.Focus()
        ElseIf chkdepartment.Checked = True And Gridtxtserchdepartment.TextBox1.Text = "" Then
            MsgBox("Please Enter The Department Name", , MsgTitle)
            Gridtxtserchdepartment.Focus()
        ElseIf chkpartyname.Checked = True And Gridtxtsrchpartyname.TextBox1.Text = "" Then
            MsgBox("Please Enter The Party Name", , MsgTitle)
            Gridtxtsrchpartyname.TextBox1.Focus()

        Else

            ' If any filter box is checked, the first query is used. It joins TrnIntimation to
            ' TrnMIN on MIN number and series, and strcommand supplies its whole WHERE clause.
            If chkirno.Checked = True Or chkdepartment.Checked = True Or chkpartyname.Checked = True Or chkdatewise.Checked = True Then
                strqry = "select dbo.TrnIntimation.IRSeries, dbo.TrnIntimation.CdIRNo,dbo.TrnIntimation.IRDate, dbo.MstGen.Name, dbo.MstLedger.LedNmE, dbo.TrnIntimation.Minseries,dbo.TrnIntimation.MinNo,dbo.TrnIntimation.EntNo FROM dbo.TrnIntimation INNER JOIN dbo.TrnMIN ON dbo.TrnIntimation.MinNo = dbo.TrnMIN.CdMINNo AND dbo.TrnIntimation.Minseries = dbo.TrnMIN.Series INNER JOIN dbo.MstEmp ON dbo.TrnMIN.CdReceivedBy = dbo.MstEmp.empid INNER JOIN dbo.MstGen ON dbo.MstEmp.depid = dbo.MstGen.MstID INNER JOIN dbo.MstLedger ON dbo.TrnMIN.CdSupplier = dbo.MstLedger.CdLed" & strcommand
                cmd = New SqlCommand(strqry, cn)
                addsearchparameters(fdate, tdate)
                findrecords()
            Else
                ' With no filter checked, this query joins on TrnMIN.EntNo =
                ' TrnIntimation.MINEntno and hard-codes the department, status and branch
                ' conditions. As a result, an unfiltered search still lists only this branch's
                ' records.
                strqry = "select dbo.TrnIntimation.IRSeries, dbo.TrnIntimation.CdIRNo,dbo.TrnIntimation.IRDate, dbo.MstGen.Name, dbo.MstLedger.LedNmE, dbo.TrnIntimation.Minseries,dbo.TrnIntimation.MinNo,dbo.TrnIntimation.EntNo FROM dbo.MstEmp INNER JOIN dbo.TrnMIN ON dbo.MstEmp.empid = dbo.TrnMIN.CdReceivedBy INNER JOIN dbo.MstGen ON dbo.MstEmp.depid = dbo.MstGen.MstID INNER JOIN dbo.MstLedger ON dbo.TrnMIN.CdSupplier = dbo.MstLedger.CdLed INNER JOIN dbo.TrnIntimation ON dbo.TrnMIN.EntNo = dbo.TrnIntimation.MINEntno WHERE dbo.MstGen.MstName = 'DEPARTMENT' and dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.Branchno = @branchno and  dbo.TrnMIN.IsEditDel = 'C' and TrnIntimation.Branch=@branchno" & strcommand
                cmd = New SqlCommand(strqry, cn)
                addsearchparameters(fdate, tdate)
                findrecords()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Must be called after cmd is replaced and before findrecords. All seven parameters are added
    ''' on every call, whether or not the assembled text uses them, so whichever placeholders it
    ''' does contain are bound.
    ''' </summary>
    Sub addsearchparameters(ByVal fdate As String, ByVal tdate As String)
        cmd.Parameters.AddWithValue("@irseries", txtsrchserise.Text)
        cmd.Parameters.AddWithValue("@irno", txtsrchirno.Text)
        cmd.Parameters.AddWithValue("@department", Gridtxtserchdepartment.TextBox1.Text)
        cmd.Parameters.AddWithValue("@partyname", Gridtxtsrchpartyname.TextBox1.Text)
        cmd.Parameters.AddWithValue("@fdate", fdate)
        cmd.Parameters.AddWithValue("@tdate", tdate)
        ' Concatenating with "" binds branchno as a string.
        cmd.Parameters.AddWithValue("@branchno", "" & branchno)
    End Sub

    ''' <summary>
    ''' Fills DGV from cmd, writing one grid row per reader row, in step with the row counter i. The
    ''' rows are written only into even columns 0, 2, 4, 6, 8 and 10, because row is advanced by 2
    ''' after each value.
    ''' </summary>
    Sub findrecords()
        Dim i As Integer = 0
        Dim row As Integer = 0
        Dim aa As String
        Dim bb As String
        Dim cc As String
        ' Closing first means Open does not fail when the connection was left open, since
        ' SqlConnection.Open throws on a connection that is already open.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader

        ' Clearing first keeps the grid row index i aligned with the reader rows, starting from 0.
        Me.DGV.Rows.Clear()

        While dr.Read
            DGV.Rows.Add()
            row = 0
            ' A value counts as blank if it is NULL or exactly one space, and then shows as empty.
            ' VB's And evaluates both sides, so GetValue is also called on NULL columns, where it
            ' returns DBNull.
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                aa = dr.GetString(0)
            Else
                aa = ""
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And dr.IsDBNull(1) = False Then
                ' The IR number is read as a 64-bit integer and converted to text. For example,
                ' series "IR" with number 15 shows in column 0 as "IR  15", separated by two
                ' spaces.
                bb = dr.GetInt64(1)
            Else
                bb = ""
            End If

            Me.DGV.Rows(i).Cells(row).Value = aa & Space(2) & bb
            row = row + 2

            If Convert.ToString(dr.GetValue(2)) <> " " And dr.IsDBNull(2) = False Then
                ' The time part is dropped, and the date is shown in the same
                ' day/abbreviated-month/year form used for the search dates.
                Me.DGV.Rows(i).Cells(row).Value = VB6.Format(dr.GetDateTime(2).Date, "dd/mmm/yyyy")
            Else
                Me.DGV.Rows(i).Cells(row).Value = ""
            End If
            row = row + 2

            If Convert.ToString(dr.GetValue(3)) <> " " And dr.IsDBNull(3) = False Then
                Me.DGV.Rows(i).Cells(row).Value = dr.GetString(3)
            Else
                Me.DGV.Rows(i).Cells(row).Value = ""
            End If
            row = row + 2

            If Convert.ToString(dr.GetValue(4)) <> " " And dr.IsDBNull(4) = False Then
                Me.DGV.Rows(i).Cells(row).Value = dr.GetString(4)
            Else
                Me.DGV.Rows(i).Cells(row).Value = ""
            End If
            row = row + 2

            If Convert.ToString(dr.GetValue(5)) <> " " And dr.IsDBNull(5) = False Then
                cc = dr.GetString(5)
            Else
                cc = ""
            End If
            ' bb is reused here for the MIN number, so column 8 shows the MIN series and MIN
            ' number joined by two spaces, in the same way as column 0.
            If Convert.ToString(dr.GetValue(6)) <> " " And dr.IsDBNull(6) = False Then
                bb = dr.GetInt64(6)
            Else
                bb = ""
            End If

            Me.DGV.Rows(i).Cells(row).Value = cc & Space(2) & bb
            row = row + 2

            ' The entry number goes to column 10, which DGV_DoubleClick reads back to pick a
            ' record.
            If Convert.ToString(dr.GetValue(7)) <> " " And dr.IsDBNull(7) = False Then
                Me.DGV.Rows(i).Cells(row).Value = dr.GetInt64(7)
            Else
                Me.DGV.Rows(i).Cells(row).Value = ""
            End If

            i = i + 1
        End While
        ' The connection is closed again only after every row is read, because dr needs it open
        ' while reading.
        cn.Close()
        DGV.Focus()
    End Sub
    Private Sub btnfind1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind1.Click
        searching()
    End Sub

    ''' <summary>
    ''' Leaves the search view by showing Panel1 with the title "Intimation" and hiding Panel3.
    ''' </summary>
    Private Sub btnclose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose1.Click

        Panel1.Visible = True
        lbltitle.Text = "Intimation"
        Panel3.Visible = False
    End Sub

    Private Sub Panel7_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel7.Paint
        Call GropboxRePaint(Panel7)
    End Sub
    ''' <summary>
    ''' Opens the double-clicked result through the entry number stored in column 10 by findrecords.
    ''' </summary>
    Private Sub DGV_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick

        Dim row As String = DGV.CurrentRow.Index
        row = Convert.ToInt16(row)

        entimi = DGV.Rows(row).Cells(10).Value
        ' A row with no entry number is ignored, so nothing is loaded.
        If entimi = "" Then
            Exit Sub
        Else

            ' The entry number is passed to filltextbox, and focus then moves to the remark box.
            filltextbox(entimi)
            txtremark.Focus()

        End If

    End Sub
End Class
End Namespace
