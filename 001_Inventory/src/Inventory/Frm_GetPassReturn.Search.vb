' Runs the search side of the gate-pass return form. searching turns the filter checkboxes, text
' boxes, date pickers and sort radio buttons into a parameterised query over TrnGPR joined to
' MstLedger, and leaves the prepared command in the shared cmd field. findrecords then runs that
' command on the shared cn connection through the shared dr reader and fills the DGV grid, so
' searching must come first. Double-clicking a result row passes its entry number to filltextbox.
' The checkbox handlers enable or clear the matching filter inputs, and the cmbdirectic handler
' shows the issue or clearance fields and sets up the item pickers for the chosen gate-pass type.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_GetPassReturn
    Inherits System.Windows.Forms.Form

    Public Sub searching()
        g = 1
        Dim Wer As String = ""
        ' Both pickers are formatted as day, abbreviated month name and four-digit year, and these
        ' strings are bound as @dfrom and @dto; they only matter when the date clause below is
        ' added.
        Dim dfrom As String = VB6.Format(dtprickerfrom.Text, "dd/mmm/yyyy")
        Dim dto As String = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        ' Each filter clause repeats the IsEditDel = 'C' and branch conditions. The first clause
        ' that applies starts with " where" and later ones are joined with " and", so the repeated
        ' conditions only duplicate each other.
        If chksrchgpno.Checked = True Then
            ' If the box is checked but both fields are empty, Wer stays empty here and the
            ' validation further down stops the search.
            If txtsrchserise.Text <> "" And txtsrchgpno.Text = "" Then
                Wer = " where Series=@series and  dbo.TrnGPR.IsEditDel = 'C' and dbo.TrnGPR.branchno=@branchno"
            ElseIf txtsrchserise.Text = "" And txtsrchgpno.Text <> "" Then
                Wer = " where GPNo=@gpno and dbo.TrnGPR.IsEditDel = 'C' and dbo.TrnGPR.branchno=@branchno"
            ElseIf txtsrchserise.Text <> "" And txtsrchgpno.Text <> "" Then
                Wer = " where Series=@series and GPNo=@gpno and  dbo.TrnGPR.IsEditDel = 'C' and dbo.TrnGPR.branchno=@branchno"
            Else
                Wer = ""
            End If
        End If

        If chksrchparty.Checked = True Then
            If gridtxtsrchpartyname.TextBox1.Text <> "" Then
                If Wer = "" Then
                    Wer = " where dbo.MstLedger.LedNmE=@party and dbo.TrnGPR.IsEditDel = 'C' and dbo.TrnGPR.branchno=@branchno"
                Else
                    Wer = Wer & " and dbo.MstLedger.LedNmE=@party and dbo.TrnGPR.IsEditDel = 'C' and dbo.TrnGPR.branchno=@branchno"
                End If
            End If
        End If

        If chkdatewise.Checked = True Then
            ' The date range is added only when both pickers have text.
            If dtpickerto.Text <> "" And dtprickerfrom.Text <> "" Then
                If Wer = "" Then
                    Wer = " where GPDt between @dfrom and @dto AND dbo.TrnGPR.IsEditDel = 'C' and dbo.TrnGPR.branchno=@branchno"
                Else
                    Wer = Wer & " and GPDt between @dfrom and @dto and dbo.TrnGPR.IsEditDel = 'C' and dbo.TrnGPR.branchno=@branchno"
                End If
            End If
        End If

        ' The sort clause is appended after any filters. For example, a GP-number filter with
        ' descending order gives " where GPNo=@gpno and ... branchno=@branchno order by GPNo
        ' desc".
        If rbsrchgpno.Checked = True Then
            If Wer = "" Then
                If rbascending.Checked = True Then
                    Wer = " order by GPNo asc"
                Else
                    Wer = " order by GPNo desc"
                End If
            Else
                If rbascending.Checked = True Then
                    Wer = Wer & " order by GPNo asc"
                Else
                    Wer = Wer & " order by GPNo desc"
                End If
            End If
        End If
        ' Party-name ordering sorts on the ledger name taken from the MstLedger join.
        If rbsrchpartyname.Checked = True Then
            If Wer = "" Then
                If rbascending.Checked = True Then
                    Wer = " order by dbo.MstLedger.LedNmE asc"
                Else
                    Wer = " order by dbo.MstLedger.LedNmE desc"
                End If
            Else
                If rbascending.Checked = True Then
                    Wer = Wer & " order by dbo.MstLedger.LedNmE asc"
                Else
                    Wer = Wer & " order by dbo.MstLedger.LedNmE desc"
                End If

            End If
        End If
        ' The connection is closed here so that findrecords can open it again; calling Open on a
        ' connection that is already open throws.
        cn.Close()
        Dim myquery As String
        ' Validation runs after Wer is built but before any query. A checked filter with an empty
        ' input shows a message, moves focus to that input and ends the search.
        If chksrchgpno.Checked = True And txtsrchserise.Text = "" And txtsrchgpno.Text = "" Then
            MsgBox("Enter The Series or GatePassNo", , MsgTitle)
            txtsrchserise.Focus()
            Exit Sub
        ElseIf chksrchparty.Checked = True And gridtxtsrchpartyname.TextBox1.Text = "" Then
            MsgBox("Enter The Department Name", , MsgTitle)
            gridtxtsrchpartyname.TextBox1.Focus()
            Exit Sub
        ElseIf chksrchgpno.Checked = False And chksrchparty.Checked = False And chkdatewise.Checked = False Then
            ' With no filter checked, Wer holds at most an order by clause, so the base where is
            ' put in front of it. For example, " order by GPNo asc" becomes " where
            ' dbo.TrnGPR.IsEditDel = 'C' and dbo.TrnGPR.branchno=@branchno order by GPNo asc".
            Wer = " where dbo.TrnGPR.IsEditDel = 'C' and dbo.TrnGPR.branchno=@branchno" & Wer
            myquery = "SELECT distinct dbo.TrnGPR.GPNo,dbo.TrnGPR.Series, dbo.TrnGPR.GPDt, dbo.MstLedger.LedNmE, dbo.TrnGPR.EntNo,TrnGPR.DirectIC FROM dbo.TrnGPR INNER JOIN dbo.MstLedger ON dbo.TrnGPR.CdPartyNm = dbo.MstLedger.CdLed" & Wer
        Else
            ' Here Wer already begins with its own where clause built by the filter steps above.
            myquery = "SELECT distinct dbo.TrnGPR.GPNo,dbo.TrnGPR.Series, dbo.TrnGPR.GPDt, dbo.MstLedger.LedNmE, dbo.TrnGPR.EntNo,TrnGPR.DirectIC FROM dbo.TrnGPR INNER JOIN dbo.MstLedger ON dbo.TrnGPR.CdPartyNm = dbo.MstLedger.CdLed" & Wer
        End If

        ' All six parameters are bound whatever clauses were chosen, so every placeholder that Wer
        ' can contain has a value.
        cmd = New SqlCommand(myquery, cn)
        cmd.Parameters.AddWithValue("@series", txtsrchserise.Text)
        cmd.Parameters.AddWithValue("@gpno", txtsrchgpno.Text)
        cmd.Parameters.AddWithValue("@party", gridtxtsrchpartyname.TextBox1.Text)
        cmd.Parameters.AddWithValue("@dfrom", If(dfrom, ""))
        cmd.Parameters.AddWithValue("@dto", If(dto, ""))
        cmd.Parameters.AddWithValue("@branchno", If(branchno, ""))
        ' findrecords executes the command left in cmd.
        findrecords()

    End Sub
    ''' <summary>
    ''' Rebuilds the result grid from the command prepared by searching. lk is the grid row being
    ''' filled and c is the target cell index within that row.
    ''' </summary>
    Public Sub findrecords()
        Dim lk As Integer = 0
        Dim c As Integer = 0
        Dim gpnum As String
        cn.Open()
        dr = cmd.ExecuteReader
        ' The DataSource is detached first because Rows.Clear throws on a data-bound DataGridView.
        DGV.DataSource = Nothing
        DGV.Rows.Clear()
        While dr.Read
            DGV.Rows.Add()
            c = 0
            ' Convert.ToString turns DBNull into an empty string, so the IsDBNull test is what
            ' catches nulls. GPNo is read with GetInt64, so the column must come back as a 64-bit
            ' integer.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) = True Then
                gpnum = dr.GetInt64(0)
            Else
                gpnum = ""
            End If

            Dim gpseri As String
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) = True Then
                gpseri = dr.GetString(1)
            Else
                gpseri = ""
            End If
            ' Series and number are joined with five spaces; for example, "A" and 12 give "A
            ' 12". The double-click handler depends on exactly this spacing when it splits the
            ' cell.
            DGV.Rows(lk).Cells(c).Value = gpseri & Space(5) & gpnum
            ' Cells 1 and 3 are skipped. The date goes to cell 2, the party name to cell 4, EntNo
            ' to cell 5 and DirectIC to cell 6.
            c = c + 2
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) = True Then
                ' The date is shown as day/month/year, without a time part.
                DGV.Rows(lk).Cells(c).Value = VB6.Format(dr.GetDateTime(2).Date, "dd/mm/yyyy")
            Else
                DGV.Rows(lk).Cells(c).Value = ""
            End If
            c = c + 2
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) = True Then
                DGV.Rows(lk).Cells(c).Value = dr.GetString(3)
            Else
                DGV.Rows(lk).Cells(c).Value = ""
            End If
            c = c + 1
            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) = True Then
                DGV.Rows(lk).Cells(c).Value = dr.GetInt64(4)
            Else
                DGV.Rows(lk).Cells(c).Value = ""
            End If
            c = c + 1
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) = True Then
                DGV.Rows(lk).Cells(c).Value = dr.GetString(5)
            Else
                DGV.Rows(lk).Cells(c).Value = ""
            End If
            lk = lk + 1
        End While
        ' After all rows are read, the connection is closed and the result panel and save-print
        ' checkbox are shown.
        cn.Close()
        Panel1.Visible = True
        chksaveprint.Visible = True
        DGV.Focus()
    End Sub
    Private Sub chksrchgpno_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chksrchgpno.CheckedChanged
        If chksrchgpno.Checked = True Then
            txtsrchgpno.Enabled = True
            txtsrchserise.Enabled = True
            txtsrchserise.Focus()
        Else
            txtsrchgpno.Enabled = False
            txtsrchserise.Enabled = False
            txtsrchgpno.Text = ""
            txtsrchserise.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Unchecking empties the party text, calls gridvis on the picker and disables it.
    ''' </summary>
    Private Sub chksrchparty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chksrchparty.CheckedChanged
        If chksrchparty.Checked = True Then
            gridtxtsrchpartyname.Enabled = True
            gridtxtsrchpartyname.TextBox1.Focus()
        Else
            gridtxtsrchpartyname.TextBox1.Text = ""
            gridtxtsrchpartyname.gridvis()
            gridtxtsrchpartyname.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The picker values are kept when unchecked; the date clause in searching depends only on this
    ''' checkbox.
    ''' </summary>
    Private Sub chkdatewise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdatewise.CheckedChanged
        If chkdatewise.Checked = True Then
            dtpickerto.Enabled = True
            dtprickerfrom.Enabled = True
            dtprickerfrom.Focus()
        Else
            dtpickerto.Enabled = False
            dtprickerfrom.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the issue or clearance fields to match the mode in cmbdirectic, compared in upper
    ''' case, and points the item code and name pickers at the item query for the gate-pass type. If
    ''' cmbgatepass is neither "Returnable" nor "Non Returnable", visibility, cmb and the pickers
    ''' are left unchanged.
    ''' </summary>
    Private Sub cmbdirectic_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbdirectic.SelectedIndexChanged
        If cmbgatepass.Text = "Returnable" Then
            If cmbdirectic.Text.ToUpper = "DIRECT" Then
                lblclearanceseries.Visible = False
                gridtxtclearanceseries.Visible = False
                lblclearanceno.Visible = False
                gridtxtclearanceno.Visible = False
                lblissseries.Visible = False
                Gridtxtissseries.Visible = False
                lblissno.Visible = False
                Gridtxtissno.Visible = False
            ElseIf cmbdirectic.Text.ToUpper = "ISSUE" Then
                lblissseries.Visible = True
                Gridtxtissseries.Visible = True
                lblissno.Visible = True
                Gridtxtissno.Visible = True
                lblclearanceseries.Visible = False
                gridtxtclearanceseries.Visible = False
                lblclearanceno.Visible = False
                gridtxtclearanceno.Visible = False
            ElseIf cmbdirectic.Text.ToUpper = "INSPECTION CLEARANCE" Then
                ' For a Returnable pass, inspection clearance hides both the issue and clearance
                ' fields.
                If cmbdirectic.Text.ToUpper = "INSPECTION CLEARANCE" Then
                    lblclearanceseries.Visible = False
                    gridtxtclearanceseries.Visible = False
                    lblclearanceno.Visible = False
                    gridtxtclearanceno.Visible = False
                    lblissseries.Visible = False
                    Gridtxtissseries.Visible = False
                    lblissno.Visible = False
                    Gridtxtissno.Visible = False
                End If
            End If
            ' Returnable pickers list only active, approved items with Data = 'ITM' whose purchase
            ' unit and unit match a MstGen row named UNIT.
            cmb = "R"
            gridtxtitemcode.TabNm = "MstItm"
            gridtxtitemcode.fieldnm = "ItemNo"
            gridtxtitemcode.DbQuery = "SELECT dbo.MstItm.ItemNo FROM dbo.MstItm INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID AND dbo.MstItm.Unit = dbo.MstGen.Name WHERE mstitm.chkActInact=0 and MstItm.Approve='1' and dbo.MstItm.Data = 'ITM' AND dbo.MstGen.MstName = 'UNIT' ORDER BY dbo.MstItm.ItemNo"

            gridtxtitemname.TabNm = "MstItm"
            gridtxtitemname.fieldnm = "ItemNmE"
            gridtxtitemname.DbQuery = "SELECT dbo.MstItm.ItemNmE FROM dbo.MstItm INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID AND dbo.MstItm.Unit = dbo.MstGen.Name WHERE mstitm.chkActInact=0 and MstItm.Approve='1' and dbo.MstItm.Data = 'ITM' AND dbo.MstGen.MstName = 'UNIT' ORDER BY dbo.MstItm.ItemNmE"
        ElseIf cmbgatepass.Text = "Non Returnable" Then
            If cmbdirectic.Text.ToUpper = "DIRECT" Then
                lblclearanceseries.Visible = False
                gridtxtclearanceseries.Visible = False
                lblclearanceno.Visible = False
                gridtxtclearanceno.Visible = False
                lblissseries.Visible = False
                Gridtxtissseries.Visible = False
                lblissno.Visible = False
                Gridtxtissno.Visible = False
            ElseIf cmbdirectic.Text.ToUpper = "ISSUE" Then
                lblissseries.Visible = True
                Gridtxtissseries.Visible = True
                lblissno.Visible = True
                Gridtxtissno.Visible = True
                lblclearanceseries.Visible = False
                gridtxtclearanceseries.Visible = False
                lblclearanceno.Visible = False
                gridtxtclearanceno.Visible = False
            ElseIf cmbdirectic.Text.ToUpper = "INSPECTION CLEARANCE" Then
                ' For a Non Returnable pass, inspection clearance shows the clearance series and
                ' number fields.
                lblclearanceseries.Visible = True
                gridtxtclearanceseries.Visible = True
                lblclearanceno.Visible = True
                gridtxtclearanceno.Visible = True
                lblissseries.Visible = False
                Gridtxtissseries.Visible = False
                lblissno.Visible = False
                Gridtxtissno.Visible = False
            End If

            ' Non Returnable pickers list every active, approved item, with no unit join.
            cmb = "N"
            gridtxtitemcode.TabNm = "MstItm"
            gridtxtitemcode.fieldnm = "ItemNo"
            gridtxtitemcode.DbQuery = "SELECT dbo.MstItm.ItemNo FROM dbo.MstItm where mstitm.chkActInact=0 and MstItm.Approve='1' ORDER BY dbo.MstItm.ItemNo"

            gridtxtitemname.TabNm = "MstItm"
            gridtxtitemname.fieldnm = "ItemNmE"
            gridtxtitemname.DbQuery = "SELECT dbo.MstItm.ItemNmE FROM dbo.MstItm where mstitm.chkActInact=0 and MstItm.Approve='1' ORDER BY dbo.MstItm.ItemNmE"
        End If
        ' Items.Item(1) needs at least two entries in both combos. When the second direct/issue
        ' mode is chosen, the gate-pass type is forced to its second entry and locked. The
        ' visibility and picker setup above used the gate-pass text as it was before this step.
        If cmbdirectic.Text = (cmbdirectic.Items.Item(1)) Then
            cmbgatepass.SelectedItem = (cmbgatepass.Items.Item(1))
            cmbgatepass.Enabled = False
        Else
            cmbgatepass.Enabled = True
        End If
    End Sub

    Private Sub DGV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick
        ' Returns early for an empty grid, the new-row placeholder or a row whose first cell is
        ' unset.
        If DGV.CurrentRow Is Nothing OrElse DGV.CurrentRow.IsNewRow OrElse DGV.CurrentRow.Cells(0).Value Is Nothing Then Exit Sub
        Dim p As Integer = DGV.CurrentRow.Index
        p = Convert.ToInt16(p)
        Dim charac() As Char = {" "}
        Dim sn As String
        ' Splitting on a single space turns "A     12" into "A", four empty strings and "12", so
        ' index 5 holds the gate-pass number. An empty series gives the same layout, but a series
        ' that contains a space shifts the index.
        Dim k() As String = (DGV.Rows(p).Cells(0).Value.ToString()).Split(charac)
        sn = k(5)
        ' Cell 5 holds the EntNo that findrecords wrote, and it is what filltextbox receives.
        entnum = DGV.Rows(p).Cells(5).Value
        filltextbox(entnum)
        cmbdirectic.Focus()
        ' The party picker stays visible but is disabled and sent behind other controls once a
        ' record is loaded.
        gridtxtpartyname.TextBox1.Enabled = False
        gridtxtpartyname.Enabled = False
        gridtxtpartyname.SendToBack()
        gridtxtpartyname.Visible = True
        gridtxtpartyname.TextBox1.Visible = True
    End Sub

End Class
End Namespace
