' Fills the search view of the physical dispatch form and loads a chosen record for editing.
' findrecords runs the command already placed in the shared cmd over the shared connection cn and
' writes one grid row per result, keeping the entry number in grid column 5. Double-clicking a row
' or pressing Enter on it passes that number to builddata. builddata reads the dispatch header
' with its party name, fills the entry controls, locks the key fields and resolves the machine
' label before calling FillSearchData. The checkbox and key handlers only enable search filters
' and move focus between them.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_PhysicalDispatchMachine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects cmd to be built beforehand with the filter query. Reader columns are read by
    ''' position, so the query must return at least eight columns in the order used below. k is the
    ''' grid row being written and j the grid column; both are form-level fields.
    ''' </summary>
    Public Sub findrecords()
        Dim acpur As Integer
        ' Closing first also closes any reader left open on cn by an earlier query, so the new
        ' ExecuteReader starts on a freshly opened connection.
        cn.Close()
        cn.Open()
        k = 1
        dr = cmd.ExecuteReader
        ' Setting Rows to 1 discards all previous results and keeps only the header row, and
        ' setting it to 2 adds an empty row for the first record. Each record then adds one more
        ' row, so the grid always ends with one blank row after the last record.
        MSFSearch.Rows = 1
        MSFSearch.Rows = 2
        Dim a As String = ""
        Dim x As Integer
        Dim Pdate As Date
        x = 0
        Do While dr.Read = True
            x = x + 1
            MSFSearch.TextMatrix(k, 0) = x
            j = 1
            MSFSearch.Rows = MSFSearch.Rows + 1
            a = ""
            acpur = 0
            ' The guard skips both null and a single-space value. Convert.ToString gives an empty
            ' string for DBNull, so the comparison does not throw even though And evaluates both
            ' sides.
            If (Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0)) Then
                a = dr.GetString(0)
            End If
            If (Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1)) Then
                acpur = dr.GetInt64(1)
            End If
            ' Column 1 shows the series and number joined by a hyphen. For example, series "PD"
            ' and number 12 give "PD-12", a null series gives "-12" and a null number gives
            ' "PD-0".
            a = a & "-" & acpur.ToString
            MSFSearch.TextMatrix(k, j) = a.ToString
            j = 2
            If (Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2)) Then
                Pdate = dr.GetDateTime(2)
                a = Pdate.ToShortDateString
                MSFSearch.TextMatrix(k, j) = a.ToString
            End If
            j = 3
            If (Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3)) Then
                a = dr.GetString(3)
                MSFSearch.TextMatrix(k, j) = a.ToString
            End If
            j = 4
            ' Grid column 4 takes reader column 7, not 4; reader column 4 never appears in the
            ' grid.
            If (Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7)) Then
                a = dr.GetString(7)
                MSFSearch.TextMatrix(k, j) = a.ToString
            End If
            j = 5
            ' Grid column 5 holds reader column 5, which the double-click and Enter handlers pass
            ' to builddata as the entry number.
            If (Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5)) Then
                a = dr.GetInt64(5)
                MSFSearch.TextMatrix(k, j) = a.ToString
            End If
            j = 6
            If (Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6)) Then
                a = dr.GetValue(6)
                MSFSearch.TextMatrix(k, j) = a.ToString
            End If
            k = k + 1
        Loop
    End Sub

    ''' <summary>
    ''' Returns from the search panel to the entry panel without changing what is loaded in the
    ''' entry controls.
    ''' </summary>
    Private Sub btnclose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose1.Click
        Panel1.Visible = True
        Panel2.Visible = False
        lbltitle.Visible = True
        lblmode.Visible = True
        lblsearch.Visible = False
    End Sub

    Private Sub chkpdpno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpdpno.Click
        If chkpdpno.Checked = True Then
            Gridtxtpdpnosearch.Enabled = True
            cmbpdpnosearch.Enabled = True
            Gridtxtpdpnosearch.Focus()
        Else
            Gridtxtpdpnosearch.Enabled = False
            cmbpdpnosearch.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Unchecking empties the dispatch number filter and calls gridvis on it before disabling it,
    ''' so no old value stays in the disabled filter.
    ''' </summary>
    Private Sub chkdspno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdspno.Click
        If chkdspno.Checked = True Then
            Gridtxtdspno.Enabled = True
            Gridtxtdspno.Focus()
        Else
            Gridtxtdspno.TextBox1.Text = ""
            Gridtxtdspno.gridvis()
            Gridtxtdspno.Enabled = False
        End If
    End Sub

    Private Sub chktranspoter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chktranspoter.Click
        If chktranspoter.Checked = True Then
            txttranspoter.Enabled = True
            txttranspoter.Focus()
        Else
            txttranspoter.Text = ""
            txttranspoter.Enabled = False
        End If
    End Sub
    Private Sub chkpdpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpdpdate.Click
        If chkpdpdate.Checked = True Then
            lblfrom.Enabled = True
            dtpfrom.Enabled = True
            lblto.Enabled = True
            dtpto.Enabled = True
            dtpfrom.Focus()
        Else
            lblfrom.Enabled = False
            dtpfrom.Enabled = False
            lblto.Enabled = False
            dtpto.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Enter walks focus through the filters in order: PDP number text, its combo, then the
    ''' dispatch number checkbox. The handlers below continue the chain to ChkParty and chkpdpdate.
    ''' </summary>
    Private Sub Gridtxtpdpnosearch_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtpdpnosearch.TKeyPress
        If (Asc(e.KeyChar) = Keys.Enter) Then
            cmbpdpnosearch.Focus()
        End If
    End Sub

    Private Sub cmbpdpnosearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbpdpnosearch.KeyPress
        If (Asc(e.KeyChar) = Keys.Enter) Then
            chkdspno.Focus()
        End If
    End Sub

    Private Sub Gridtxtdspno_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtdspno.TKeyPress
        If (Asc(e.KeyChar) = Keys.Enter) Then
            ChkParty.Focus()
        End If
    End Sub

    Private Sub txttranspoter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txttranspoter.KeyPress
        If (Asc(e.KeyChar) = Keys.Enter) Then
            chkpdpdate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Column 5 of the clicked row is the entry number written by findrecords. The trailing blank
    ''' row yields an empty string, so nothing is loaded, but oldcode still receives that empty
    ''' value.
    ''' </summary>
    Private Sub MSFSearch_DblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSFSearch.DblClick
        oldcode = MSFSearch.TextMatrix(MSFSearch.Row, 5)
        If MSFSearch.TextMatrix(MSFSearch.Row, 5) <> "" Then
            builddata(MSFSearch.TextMatrix(MSFSearch.Row, 5))
        Else
            Exit Sub
        End If
    End Sub

    Private Sub MSFSearch_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSFSearch.KeyPressEvent

        ' 13 is the Enter key code, and the handling mirrors the double-click.
        If (e.keyAscii = 13) Then
            oldcode = MSFSearch.TextMatrix(MSFSearch.Row, 5)
            If MSFSearch.TextMatrix(MSFSearch.Row, 5) <> "" Then
                builddata(MSFSearch.TextMatrix(MSFSearch.Row, 5))
            Else
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' The grid text is converted to Integer on the call. The form switches to edit mode before the
    ''' query runs, so if the record is not found the entry panel is still shown with its key fields
    ''' disabled.
    ''' </summary>
    Private Sub builddata(ByVal entno1 As Integer)
        Panel2.Visible = False
        lbltitle.Visible = True
        lblmode.Visible = True
        lblsearch.Visible = False
        lblmode.Text = "EDIT MODE"
        Dim d() As String
        Dim a As Date

        ' The condition always holds because the text is set just above. Series, number, date,
        ' dispatch number and party stay locked while editing.
        If lblmode.Text = "EDIT MODE" Then
            Gridtxtphysicaldispseries.Enabled = False
            txtphysicaldispno.Enabled = False
            mtbphysicaldispdate.Enabled = False
            Gridtxtdispatchno.TextBox1.Enabled = False
            GridtxtdispatchPartyNm.TextBox1.Enabled = False
        End If
        Panel1.Visible = True

        ' Because of the inner join with MstLedger on the party code, a header whose party code
        ' has no ledger entry returns no row and is reported as not fetched.
        sql = "SELECT TrnPhysicalDispatch.EntNo, TrnPhysicalDispatch.Series, TrnPhysicalDispatch.PhysicalDispNo, TrnPhysicalDispatch.physicalDispDt, TrnPhysicalDispatch.DispatchNo, TrnPhysicalDispatch.TranspoterNm, TrnPhysicalDispatch.TruckNo, TrnPhysicalDispatch.DriverName, TrnPhysicalDispatch.ContactNo,MstLedger.LedNme FROM TrnPhysicalDispatch,MstLedger WHERE TrnPhysicalDispatch.EntNo = @EntNo and TrnPhysicalDispatch.CdParty=MstLedger.CdLed"

        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", entno1.ToString)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If (Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0)) Then
                txtcodeno.Text = dr.GetInt64(0)
            End If
            If (Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1)) Then
                Gridtxtphysicaldispseries.TextBox1.Text = dr.GetString(1)
                Gridtxtphysicaldispseries.gridvis()
            End If
            If (Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2)) Then
                txtphysicaldispno.Text = dr.GetInt64(2)
            End If
            If (Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3)) Then
                a = dr.GetDateTime(3)
                mtbphysicaldispdate.Text = a.Date
            End If
            If (Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4)) Then
                Gridtxtdispatchno.TextBox1.Text = dr.GetString(4)
                Gridtxtdispatchno.gridvis()
            End If
            If (Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5)) Then
                txttranspoternm.Text = dr.GetString(5)
            End If
            If (Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6)) Then
                txttruckno.Text = dr.GetString(6)
            End If
            If (Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7)) Then
                txtdrivernm.Text = dr.GetString(7)
            End If

            If (Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8)) Then
                txtcontactno.Text = dr.GetString(8)
            End If

            If (Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9)) Then
                GridtxtdispatchPartyNm.TextBox1.Text = dr.GetString(9)
                GridtxtdispatchPartyNm.gridvis()
            End If

        Else
            MsgBox("Record Not Fetch !!", , MsgTitle)
            Exit Sub
        End If
        d = Gridtxtdispatchno.TextBox1.Text.Split("-")
        ' The dispatch number text is first matched against finished-goods inward entries with
        ' status 'C'. TrnEqp's series and document number are trimmed and joined with a hyphen for
        ' the comparison, so series " M " with number "7 " matches "M-7".
        sql = "SELECT TrnFGIINWARD.EQPNO,MSTITM.ITEMNME FROM TrnFGIINWARD,TRNEQP,MSTITM WHERE  TRNFGIINWARD.EQPNO=(LTRIM(RTRIM(TRNEQP.SERIES))+'-'+ LTRIM(RTRIM(TRNEQP.DOCNO))) AND TRNEQP.EQPNM=MSTITM.CDITEM AND MSTITM.DATA='EQP' AND TRNFGIINWARD.EQPNO = @EqpNo AND (TrnFGIINWARD.IsEditDel = 'C')  "
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EqpNo", Gridtxtdispatchno.TextBox1.Text)
        dr = cmd.ExecuteReader

        If dr.Read Then
            If (Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0)) Then
                ' LBLEFT shows the machine number and item name, e.g. "M-7 * name".
                LBLEFT.Text = dr.GetString(0) & " * " & dr.GetString(1)
            End If
        Else
            ' When no inward entry matches, the code tries machine issues of type 'MACH' with
            ' status 'C' or 'P', using the same series-number matching.
            sql = "SELECT TrnIssue.MachineId,MSTITM.ITEMNME FROM TrnIssue,TRNEQP,MSTITM WHERE  TRNISSUE.MACHINEID=(LTRIM(RTRIM(TRNEQP.SERIES))+'-'+ LTRIM(RTRIM(TRNEQP.DOCNO))) AND TRNEQP.EQPNM=MSTITM.CDITEM AND MSTITM.DATA='EQP' AND TRNISSUE.MACHINEID = @MachineId AND (TrnISSUE.IsEditDel = 'C' OR TrnISSUE.IsEditDel = 'P') AND TRNISSUE.ISSUETYP='MACH' "
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@MachineId", Gridtxtdispatchno.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then
                If (Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0)) Then
                    LBLEFT.Text = dr.GetString(0) & " * " & dr.GetString(1)
                End If
            Else
                ' If neither lookup finds the machine, the method stops here. The header fields
                ' stay filled and FillSearchData is not called.
                MsgBox("Please Check The Machine No.", MsgBoxStyle.Information, MsgTitle)
                Gridtxtdispatchno.TextBox1.Focus()
                Exit Sub
            End If
        End If
        ' FillSearchData runs only after both the header and the machine were found, with the same
        ' entry number.
        cn.Close()
        FillSearchData(entno1)
        txttranspoternm.Focus()

    End Sub
End Class
End Namespace
