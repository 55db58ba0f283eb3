' Searches goods-return records on this form: the user ticks filter checkboxes and picks a sort
' option, `searching` builds a SQL query from them, and `findrecords` runs it and fills the `DGV`
' grid. `searching` builds a WHERE fragment (`strpost`) and an ORDER BY fragment (`strpost2`) and
' checks that each ticked filter has a value. It then stores a parameterised `SqlCommand` in the
' shared `cmd` field on the shared connection `cn` and calls `findrecords`, which reads through
' the shared `dr` reader. The checkbox handlers enable their inputs when ticked and clear them
' when unticked. Double-clicking a grid row passes that row's entry number to `filltextbox`.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_IssueReturn
    Inherits System.Windows.Forms.Form

    '----------Searching Of Return Goods-------------
    Sub searching()
        g = 1
        Dim strpost As String, strpost2 As String
        Dim strsql As String = ""
        strpost = ""
        strpost2 = ""
        Dim todt As String
        Dim frmdt As String
        ' Both pickers are turned into day, abbreviated month name and four-digit year text, bound
        ' below as `@FromDt` and `@ToDt`.
        frmdt = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        todt = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        ' Series and return number can be used alone or together. If both boxes are empty,
        ' `strpost` stays empty and the validation further down stops the search before any query
        ' is built.
        If chkissueretno.Checked = True Then
            If (txtsrchseries.Text <> "") And (txtsrchretissueno.Text = "") Then
                ' Every fragment repeats the DEPARTMENT, `IsEditDel = 'C'` and `@Branch`
                ' conditions. When several filters are joined with AND, the repeats do not change
                ' the result.
                strpost = " where dbo.TrnReturn.Series=@Series and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnReturn.IsEditDel = 'C' and TrnReturn.Branch=@Branch"
            ElseIf (txtsrchseries.Text = "") And (txtsrchretissueno.Text <> "") Then
                strpost = " where dbo.TrnReturn.RetNo=@RetNo and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnReturn.IsEditDel = 'C' and TrnReturn.Branch=@Branch"
            ElseIf (txtsrchseries.Text <> "") And (txtsrchretissueno.Text <> "") Then
                strpost = " where dbo.TrnReturn.Series=@Series and dbo.TrnReturn.RetNo=@RetNo and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnReturn.IsEditDel = 'C' and TrnReturn.Branch=@Branch"
            Else
                strpost = ""
            End If
        End If
        ' Each later filter starts the clause with " where" when `strpost` is still empty and
        ' otherwise appends with " and", so any mix of ticked filters gives one valid WHERE
        ' clause.
        If chkdepart.Checked = True Then
            If gridsrchdepart.TextBox1.Text <> "" Then
                If strpost = "" Then
                    strpost = " where dbo.MstGen.Name=@DepName and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnReturn.IsEditDel = 'C' and TrnReturn.Branch=@Branch"
                Else
                    strpost = strpost & " and dbo.MstGen.Name=@DepName and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnReturn.IsEditDel = 'C' and TrnReturn.Branch=@Branch"
                End If
            End If
        End If
        If chksearchitem.Checked = True Then
            If gridsrchitemwise.TextBox1.Text <> "" Then
                If strpost = "" Then
                    ' `MSTITM.DATA` and `MstItm.ItemNmE` only resolve in the joined query built
                    ' when a checkbox is ticked, which is the only way this fragment is reached.
                    strpost = " where dbo.MstItm.ItemNmE=@ItemName and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnReturn.IsEditDel = 'C' AND MSTITM.DATA='ITM' and TrnReturn.Branch=@Branch"
                Else
                    strpost = strpost & " and dbo.MstItm.ItemNmE=@ItemName and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnReturn.IsEditDel = 'C' AND  MSTITM.DATA='ITM' and TrnReturn.Branch=@Branch"
                End If
            End If
        End If
        If chkslipno.Checked = True Then
            If txtsrchslipno.Text <> "" Then
                If strpost = "" Then
                    strpost = " where dbo.TrnReturn.SlipNo=@SlipNo and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnReturn.IsEditDel = 'C' and TrnReturn.Branch=@Branch"
                Else
                    strpost = strpost & " and  dbo.TrnReturn.SlipNo=@SlipNo and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnReturn.IsEditDel = 'C' and TrnReturn.Branch=@Branch"
                End If
            End If
        End If
        If chksearchdt.Checked = True Then
            If (dtpickerto.Text <> "") And (dtpickerfrom.Text <> "") Then
                If strpost = "" Then
                    ' BETWEEN includes both ends, so returns dated on the from-date and on the
                    ' to-date both match.
                    strpost = " where  dbo.TrnReturn.RetDt between @FromDt and @ToDt and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnReturn.IsEditDel = 'C' and TrnReturn.Branch=@Branch"
                Else
                    strpost = strpost & " and  dbo.TrnReturn.RetDt between @FromDt and @ToDt and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnReturn.IsEditDel = 'C' and TrnReturn.Branch=@Branch"
                End If
            End If
        End If
        ' `strpost2` starts empty, so each sort block normally sets a single " order by" clause.
        ' The direction comes from `rbascending`; any other choice gives descending.
        If rbdtnslipno.Checked = True Then
            If strpost2 = "" Then
                If rbascending.Checked = True Then
                    strpost2 = " order by dbo.TrnReturn.SlipNo asc"
                Else
                    strpost2 = " order by dbo.TrnReturn.SlipNo desc"
                End If
            Else
                If rbascending.Checked = True Then
                    strpost2 = strpost2 & " order by dbo.TrnReturn.SlipNo asc"
                Else
                    strpost2 = strpost2 & " order by dbo.TrnReturn.SlipNo desc"
                End If
            End If
        End If
        If rbdtnissueno.Checked = True Then
            If strpost2 = "" Then
                If rbascending.Checked = True Then
                    strpost2 = " order by dbo.TrnReturn.RetNo asc"
                Else
                    strpost2 = " order by dbo.TrnReturn.RetNo desc"
                End If
            Else
                If rbascending.Checked = True Then
                    strpost2 = " order by dbo.TrnReturn.RetNo asc"
                Else
                    strpost2 = strpost2 & " order by dbo.TrnReturn.RetNo desc"
                End If
            End If
        End If
        If rbdtndepart.Checked = True Then
            If strpost2 = "" Then
                If rbascending.Checked = True Then
                    strpost2 = " order by dbo.MstGen.Name asc"
                Else
                    strpost2 = " order by dbo.MstGen.Name desc"
                End If
            Else
                If rbascending.Checked = True Then
                    strpost2 = strpost2 & " order by dbo.MstGen.Name asc"
                Else
                    strpost2 = strpost2 & " order by dbo.MstGen.Name desc"
                End If
            End If
        End If
        If rbdtndate.Checked = True Then
            ' This block chooses between replacing and appending by testing the WHERE text
            ' `strpost`. With no filter text it replaces `strpost2`; with filter text it appends
            ' to `strpost2`.
            If strpost = "" Then
                If rbascending.Checked = True Then
                    strpost2 = " order by dbo.TrnReturn.RetDt asc"
                Else
                    strpost2 = " order by dbo.TrnReturn.RetDt desc"
                End If
            Else
                If rbascending.Checked = True Then
                    strpost2 = strpost2 & " order by dbo.TrnReturn.RetDt asc"
                Else
                    strpost2 = strpost2 & " order by dbo.TrnReturn.RetDt desc"
                End If
            End If
        End If

        ' Checks run in order and only the first failure shows a message and moves focus. When any
        ' check fails, no command is built and the grid is left as it was.
        If chkissueretno.Checked = True And txtsrchseries.Text = "" And txtsrchretissueno.Text = "" Then
            MsgBox("Please Enter The Issue Series.", , MsgTitle)
            txtsrchseries.Focus()
        ElseIf chkissueretno.Checked = True And txtsrchretissueno.Text = "" And txtsrchseries.Text = "" Then
            MsgBox("Please Enter The Issue No.", , MsgTitle)
            txtsrchretissueno.Focus()
        ElseIf chkdepart.Checked = True And gridsrchdepart.TextBox1.Text = "" Then
            MsgBox("Please Enter The Department Name", , MsgTitle)
            gridsrchdepart.Focus()
        ElseIf chksearchitem.Checked = True And gridsrchitemwise.TextBox1.Text = "" Then
            MsgBox("Please Enter The Item Name", , MsgTitle)
            gridsrchitemwise.TextBox1.Focus()
        ElseIf chkslipno.Checked = True And txtsrchslipno.Text = "" Then
            MsgBox("Please Enter The Slip No", , MsgTitle)
            txtsrchslipno.Focus()
        Else
            ' With any filter ticked, the query joins the item master and return lines so the item
            ' filter can apply. DISTINCT collapses the one-row-per-line-item result back to one
            ' row per return. With nothing ticked, the plain query lists every completed
            ' DEPARTMENT return for the branch, ordered only by `strpost2`.
            If chkissueretno.Checked = True Or chkdepart.Checked = True Or chksearchitem.Checked = True Or chksearchdt.Checked = True Or chkslipno.Checked = True Then
                strsql = " SELECT  DISTINCT dbo.TrnReturn.Series, dbo.TrnReturn.RetNo, dbo.TrnReturn.RetDt, dbo.TrnReturn.SlipNo, dbo.MstGen.Name, dbo.TrnReturn.EntNo FROM dbo.MstItm INNER JOIN dbo.TrnReturnL ON dbo.MstItm.CdItem = dbo.TrnReturnL.CdItem INNER JOIN dbo.TrnReturn INNER JOIN dbo.MstGen ON dbo.TrnReturn.Depid = dbo.MstGen.MstID ON dbo.TrnReturnL.EntNo = dbo.TrnReturn.EntNo" & strpost & strpost2
            Else
                strsql = " SELECT dbo.TrnReturn.Series, dbo.TrnReturn.RetNo, dbo.TrnReturn.RetDt, dbo.TrnReturn.SlipNo, dbo.MstGen.Name, dbo.TrnReturn.EntNo FROM dbo.TrnReturn INNER JOIN dbo.MstGen ON dbo.TrnReturn.Depid = dbo.MstGen.MstID WHERE dbo.MstGen.MstName = 'DEPARTMENT' AND TrnReturn.Branch=@Branch and dbo.TrnReturn.IsEditDel = 'C'" & strpost2
            End If
            ' The command goes into the shared `cmd` field, which `findrecords` executes.
            cmd = New SqlCommand(strsql, cn)
            ' All eight parameters are added whichever fragments were used, so every placeholder
            ' that any fragment can contain has a value. Disabled or cleared inputs are bound as
            ' empty strings.
            cmd.Parameters.AddWithValue("@Series", txtsrchseries.Text)
            cmd.Parameters.AddWithValue("@RetNo", txtsrchretissueno.Text)
            cmd.Parameters.AddWithValue("@DepName", gridsrchdepart.TextBox1.Text)
            cmd.Parameters.AddWithValue("@ItemName", gridsrchitemwise.TextBox1.Text)
            cmd.Parameters.AddWithValue("@SlipNo", txtsrchslipno.Text)
            ' Appending an empty string binds these values as strings. For `branchno`, that also
            ' covers a value that is not already text.
            cmd.Parameters.AddWithValue("@FromDt", frmdt & "")
            cmd.Parameters.AddWithValue("@ToDt", todt & "")
            cmd.Parameters.AddWithValue("@Branch", branchno & "")
            Call findrecords()
        End If
    End Sub
    '------------------------------------------------------------------

    Sub findrecords()

        ' `count` is the grid row being filled, and `k` is the target column within that row.
        Dim count As Integer = 0, k As Integer = 0, col0 As String, col1 As String, col2 As Date
        ' Closing and then reopening makes sure the shared connection is open before the reader
        ' starts, whatever state an earlier call left it in.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader

        ' Old results are cleared first. Each record then gets a new row, and `count` tracks that
        ' row's index because rows are added in read order from 0.
        DGV.Rows.Clear()
        While dr.Read
            DGV.Rows.Add()
            k = 0
            ' A column that is DBNull or exactly one space becomes an empty cell.
            ' `Convert.ToString` on DBNull gives "", so the first test does not throw even though
            ' VB's `And` evaluates both sides.
            If (Convert.ToString(dr.GetValue(0)) <> " ") And (Not dr.IsDBNull(0) = True) Then
                col0 = dr.GetString(0)
            Else
                col0 = ""
            End If
            If (Convert.ToString(dr.GetValue(1)) <> " ") And (Not dr.IsDBNull(1) = True) Then
                ' The return number is read with `GetInt64`, so the column must come back as a
                ' 64-bit integer; another type throws here.
                col1 = CStr(dr.GetInt64(1))
            Else
                col1 = ""
            End If

            ' Series and return number share column 0, separated by two spaces. For example,
            ' series "A" and number 12 show as "A  12".
            DGV.Rows(count).Cells(k).Value = col0 & Space(2) & col1
            ' Columns are skipped in steps of 2. The date lands in column 2, the slip number in 4
            ' and the department name in 6, then a step of 1 puts the entry number in 7.
            k = k + 2
            If (Convert.ToString(dr.GetValue(2)) <> " ") And (Not dr.IsDBNull(2) = True) Then
                col2 = dr.GetDateTime(2)
                ' Only the date part is shown, as day/month/year digits.
                DGV.Rows(count).Cells(k).Value = VB6.Format(col2.Date, "dd/mm/yyyy")
            Else
                DGV.Rows(count).Cells(k).Value = ""
            End If
            k = k + 2
            If (Convert.ToString(dr.GetValue(3)) <> " ") And (Not dr.IsDBNull(3) = True) Then
                DGV.Rows(count).Cells(k).Value = dr.GetString(3)
            Else
                DGV.Rows(count).Cells(k).Value = ""
            End If
            k = k + 2
            If (Convert.ToString(dr.GetValue(4)) <> " ") And (Not dr.IsDBNull(4) = True) Then
                DGV.Rows(count).Cells(k).Value = dr.GetString(4)
            Else
                DGV.Rows(count).Cells(k).Value = ""
            End If
            k = k + 1
            If (Convert.ToString(dr.GetValue(5)) <> " ") And (Not dr.IsDBNull(5) = True) Then
                ' The entry number is stored as a number in column 7, which `DGV_DoubleClick`
                ' reads to load the record.
                DGV.Rows(count).Cells(k).Value = dr.GetInt64(5)
            Else
                DGV.Rows(count).Cells(k).Value = ""
            End If
            count = count + 1

        End While
        ' The connection is closed once every row is read, and focus moves to the grid so the user
        ' can pick a result.
        cn.Close()
        DGV.Focus()
    End Sub
    '-------------------------------------
    Private Sub chkissueretno_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkissueretno.CheckedChanged
        ' Ticking enables both boxes. Unticking clears them first, so their old values are bound
        ' as empty strings in later searches.
        If chkissueretno.Checked = True Then
            txtsrchseries.Enabled = True
            txtsrchretissueno.Enabled = True
            txtsrchseries.Focus()
        Else
            txtsrchretissueno.Text = ""
            txtsrchseries.Text = ""
            txtsrchretissueno.Enabled = False
            txtsrchseries.Enabled = False
        End If
    End Sub
    '--------------------------------------
    Private Sub chksearchitem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chksearchitem.CheckedChanged
        If chksearchitem.Checked = True Then
            gridsrchitemwise.TextBox1.Enabled = True
            gridsrchitemwise.TextBox1.Focus()
        Else
            ' The item text is cleared before the box is disabled, so a later search binds
            ' `@ItemName` as an empty string.
            gridsrchitemwise.TextBox1.Text = ""
            gridsrchitemwise.gridvis()
            gridsrchitemwise.TextBox1.Enabled = False
        End If
    End Sub
    '---------------------------------------------
    Private Sub chkdepart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdepart.CheckedChanged
        If chkdepart.Checked = True Then
            gridsrchdepart.TextBox1.Enabled = True
            gridsrchdepart.TextBox1.Focus()
        Else
            gridsrchdepart.TextBox1.Text = ""
            gridsrchdepart.gridvis()
            gridsrchdepart.TextBox1.Enabled = False
        End If
    End Sub
    '-------------------------------
    Private Sub chksearchdt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chksearchdt.CheckedChanged
        If chksearchdt.Checked = True Then
            dtpickerfrom.Enabled = True
            dtpickerto.Enabled = True
            dtpickerfrom.Focus()
        Else
            ' Unticking resets both pickers to `ServerDateTime`, so an old range does not carry
            ' over when the box is ticked again.
            dtpickerto.Value = CDate(ServerDateTime)
            dtpickerfrom.Value = CDate(ServerDateTime)
            dtpickerfrom.Enabled = False
            dtpickerto.Enabled = False
        End If
    End Sub
    '----------------------------------
    Private Sub chkslipno_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkslipno.CheckedChanged
        If chkslipno.Checked = True Then
            txtsrchslipno.Enabled = True
            txtsrchslipno.Focus()
        Else
            ' Clearing the slip number keeps an old value out of the `@SlipNo` binding.
            txtsrchslipno.Text = ""
            txtsrchslipno.Enabled = False
        End If
    End Sub
    '---------------------------
    Private Sub DGV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick
        Dim count As String, Row As String
        ' The current row index is turned into text and back through `Convert.ToInt16` before it
        ' is used as the row index.
        count = CStr(DGV.CurrentRow.Index)
        Row = Convert.ToString(Convert.ToInt16(count))
        ' Column 7 holds the entry number written by `findrecords`. A row whose entry number was
        ' null shows an empty cell, and double-clicking it does nothing.
        Row = CStr(DGV.Rows(Row).Cells(7).Value)
        If Row = "" Then
        Else
            ' The entry number is converted with `CInt` and handed to `filltextbox`, then focus
            ' moves to the issue-date field.
            Call filltextbox(CInt(Row))
            mktissuedt.Focus()
        End If
    End Sub

End Class
End Namespace
