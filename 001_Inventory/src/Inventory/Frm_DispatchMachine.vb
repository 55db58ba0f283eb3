' Records machines dispatched to parties as TrnDispatch rows and lets users find, edit or
' soft-delete those rows. Load prepares the lookup controls and proposes the next entry number
' (codegenerate) and the next dispatch number for the default series (fillseries). Save first
' repeats the duplicate-machine check, then inserts inside a transaction on ConCommit/CmdCommit.
' An edit marks the old row 'E' and inserts a replacement that stores the old EntNo in CdOldEnt,
' while a delete marks the row 'D', so only 'C' rows count as current. A search panel fills the
' MSF grid, and choosing a grid row calls builddata, which sets edit mode and oldcode; edit and
' delete depend on both.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Public Class Frm_DispatchMachine
    ''' <summary>
    ''' Reused by every query in the form; btnfind1_Click builds it with its parameters and
    ''' findrecords executes it, so nothing may replace cmd between those two calls.
    ''' </summary>
    Dim cmd As SqlCommand
    ''' <summary>
    ''' Each query assigns a new reader here; later methods close and reopen cn before running their
    ''' own command.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Next MSF grid row that findrecords writes to; it is reset to 1 so row 0 stays the header.
    ''' </summary>
    Dim k As Integer = 0
    ''' <summary>
    ''' Column index that findrecords uses while it fills one grid row.
    ''' </summary>
    Dim j As Integer = 0
    ''' <summary>
    ''' EntNo of the record loaded from the search grid. In edit mode it is excluded from the
    ''' duplicate-machine check, marked 'E', and written as CdOldEnt on the replacement row; delete
    ''' marks it 'D'.
    ''' </summary>
    Dim oldcode As String
    ''' <summary>
    ''' Filled by Get_Right in UserRights; its flags are compared with 0 to enable or disable save
    ''' and delete.
    ''' </summary>
    Dim URights As URR

    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    Private Sub Frm_DispatchMachine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' codegenerate runs before fillseries, and fillseries reads the default series before it
        ' looks up the highest dispatch number for that series.
        Call condb()
        Call CenterForm(Me)
        Call ServerDate()
        Call codegenerate()
        Call fillseries()
        Panel2.Visible = False
        ' Each lookup control receives its query, the field it shows and the table it reads; the
        ' party list holds only approved ledgers of account type 'SC'.
        GridtxtdispatchPartyNm.DbQuery = "SELECT LedNmE FROM MstLedger WHERE AccTy = 'SC' and approve='1' order by LedNmE"
        GridtxtdispatchPartyNm.fieldnm = "LedNmE"
        GridtxtdispatchPartyNm.TabNm = "MstLedger"

        ' Machine numbers are built as Series-DocNo, e.g. series EQ and DocNo 12 give "EQ-12". The
        ' machine handlers and SaveData split on '-' to get the two parts back. Only equipment
        ' rows with EndDt set are offered.
        GridtxtMachineNo.DbQuery = "SELECT Series + '-' + LTRIM(STR(DocNo)) AS EqpNo FROM TrnEQP WHERE (NOT (Series + '-' + LTRIM(STR(DocNo)) IS NULL)) AND (NOT (EndDt IS NULL))"
        GridtxtMachineNo.fieldnm = "EqpNo"
        GridtxtMachineNo.TabNm = "TrnEQP"

        GridtxtMachineName.DbQuery = "SELECT MstItm.ItemNmE FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem where (NOT (EndDt IS NULL))"
        GridtxtMachineName.fieldnm = "ItemNmE"
        GridtxtMachineName.TabNm = "TrnEQP"

        ' Series search is limited to this branch and to rows whose Data is 'DSP', the value every
        ' save writes.
        Gridtxtdspnosearch.DbQuery = "SELECT DISTINCT Series FROM TrnDispatch WHERE BranchNo = '" & branchno.ToString & "' AND Data = 'DSP' ORDER BY Series"
        Gridtxtdspnosearch.fieldnm = "Series"
        Gridtxtdspnosearch.TabNm = "TrnDispatch"

        Gridtxtpartysearch.DbQuery = "SELECT Distinct MstLedger.LedNmE FROM TrnDispatch INNER JOIN MstLedger ON TrnDispatch.CdParty = MstLedger.CdLed WHERE TrnDispatch.Data = 'DSP' AND TrnDispatch.ISEditDel = 'C'  AND TrnDispatch.BranchNo = '" & branchno.ToString & "' ORDER BY MstLedger.LedNmE"
        Gridtxtpartysearch.fieldnm = "LedNmE"
        Gridtxtpartysearch.TabNm = "TrnDispatch"

        mtbdispatchdate.Text = ServerDateTime

        Call UserRights()

        ' Users who are not admins cannot change the date, series or number, so they keep the
        ' values from the server date and fillseries.
        If ADminlog = False Then
            mtbdispatchdate.ReadOnly = 1
            Gridtxtdispatchseries.TextBox1.ReadOnly = 1
            txtdispatchno.ReadOnly = 1
        Else
            mtbdispatchdate.ReadOnly = 0
            Gridtxtdispatchseries.TextBox1.ReadOnly = 0
            txtdispatchno.ReadOnly = 0
        End If

        ' The date filter starts switched on, with its labels and pickers enabled to match.
        chkdspdate.Checked = True
        lblfrom.Enabled = True
        dtpfrom.Enabled = True
        lblto.Enabled = True
        dtpto.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds a letter code of the granted rights for LblRight; e.g. Add=1, Del=1 and every other
    ''' flag 0 gives "AD".
    ''' </summary>
    Sub UserRights()
        Call Get_Right(UserCode, MDIParent1.DispatchMachineToolStripMenuItem.Tag, branch, 1, URights)
        Dim StrR As String = ""
        If URights.Add = 1 Then
            StrR = StrR & "A"
        End If
        If URights.Edit = 1 Then
            StrR = StrR & "E"
        End If
        If URights.Del = 1 Then
            StrR = StrR & "D"
        End If
        If URights.Fshow = 1 Then
            StrR = StrR & "F"
        End If
        If URights.VEIW = 1 Then
            StrR = StrR & "V"
        End If
        If URights.Printing = 1 Then
            StrR = StrR & "P"
        End If
        LblRight.Text = StrR
        btndelete1.Enabled = IIf(URights.Del = 0, 0, 1)
        ' Save stays available if either add or edit is granted; btnsave1_Click checks again
        ' against the right for the current mode.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = 0
        Else
            btnsave1.Enabled = 1
        End If
    End Sub

    ''' <summary>
    ''' Entry numbers carry the branch above six digits: EntNo/1000000 selects this branch's rows.
    ''' With branch 3 and no rows the result is "3000001"; a highest value of 3000041 gives 3000042.
    ''' </summary>
    Sub codegenerate()
        Try
            cmd = New SqlCommand("select top 1 EntNo from TrnDispatch where EntNo/1000000='" & branch & "' order by EntNo desc ", cn)
            cn.Open()
            Dim ch As String = Convert.ToString(cmd.ExecuteScalar)
            If ch = "" Then
                txtcodeno.Text = branch & "000001"
            Else
                ' Convert.ToInt32 throws for a value beyond Int32; the Catch below discards the
                ' exception, and txtcodeno keeps its earlier text.
                txtcodeno.Text = Convert.ToInt32(ch) + 1
            End If
            cn.Close()
        Catch ex As Exception
            ex.ToString()
        End Try
        ' Runs whether or not the query failed, so cn is always closed when the method returns.
        cn.Close()
    End Sub

    ''' <summary>
    ''' Sets the default series and then the next dispatch number; the second query depends on the
    ''' series text set by the first.
    ''' </summary>
    Sub fillseries()
        'Filling Series
        cmd = New SqlCommand("select Provalt from MstProperty where Proform='SERIES' AND ProNm='Dispatch_SERIES'", cn)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' A NULL or single-space property value leaves the series empty.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not (dr.IsDBNull(0)) Then
                Gridtxtdispatchseries.TextBox1.Text = dr.GetString(0)
                Gridtxtdispatchseries.gridvis()
            Else
                Gridtxtdispatchseries.TextBox1.Text = ""
                Gridtxtdispatchseries.gridvis()
            End If
        End If

        cn.Close()
        ' Filling Max No.
        sql = "select Max(DispatchNo) from TrnDispatch where Series = @Series and IsEditDel='C' And TrnDispatch.BranchNo='" & branchno.ToString & "'"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Series", Gridtxtdispatchseries.TextBox1.Text)
        Dim max As Double
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' MAX returns NULL when no row matches, and that case starts numbering at 1; otherwise
            ' a highest value of 57 gives 58.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not (dr.IsDBNull(0)) Then
                max = dr.GetInt64(0)
                max = max + 1
                txtdispatchno.Text = max
            Else
                txtdispatchno.Text = 1
            End If
        End If
        cn.Close()
    End Sub

    Private Sub Frm_DispatchMachine_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
    Private Sub Panel8_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub
    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub
    Private Sub Panel9_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel9.Paint
        GropboxRePaint(Panel9)
    End Sub
    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub
    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub
    Private Sub Panel10_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel10.Paint
        GropboxRePaint(Panel10)
    End Sub
    Private Sub mtbdispatchdate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbdispatchdate.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' "/  /" is what the masked box holds when nothing was typed; in that case it falls
            ' back to the server date.
            If mtbdispatchdate.Text.Trim = "/  /" Then
                mtbdispatchdate.Text = ServerDateTime
            End If
            Gridtxtdispatchseries.TextBox1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter moves focus in entry order: date, series, number, party, machine number, then remarks
    ''' and save.
    ''' </summary>
    Private Sub Gridtxtdispatchseries_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtdispatchseries.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            txtdispatchno.Focus()
        End If
    End Sub
    Private Sub txtdispatchno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdispatchno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            GridtxtdispatchPartyNm.TextBox1.Focus()
        End If
    End Sub
    Private Sub GridtxtdispatchPartyNm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtdispatchPartyNm.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            GridtxtMachineNo.TextBox1.Focus()
        End If
    End Sub
    Private Sub GridtxtMachineNo_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtMachineNo.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Splits "EQ-12" into "EQ" and "12" for the TrnEQP lookup below.
            Dim MName() As String = GridtxtMachineNo.TextBox1.Text.Split("-"c)
            If GridtxtMachineNo.TextBox1.Text = "" Then
                GridtxtMachineName.TextBox1.Focus()
            Else
                ' Looks for another current dispatch of the same machine. In edit mode the record
                ' being edited is left out through oldcode; in insert mode "0" is passed as the
                ' excluded EntNo.
                sql = "SELECT MachineNo FROM TrnDispatch WHERE MachineNo = @MachineNo AND IsEditDel = 'C' AND EntNo <> @EntNo"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@MachineNo", GridtxtMachineNo.TextBox1.Text) : cmd.Parameters.AddWithValue("@EntNo", If(lblmode.Text = "EDIT MODE", oldcode, "0"))
                dr = cmd.ExecuteReader

                ' When the machine is already dispatched, all machine fields are cleared and focus
                ' returns so another machine can be chosen.
                If dr.Read Then
                    MsgBox(GridtxtMachineNo.TextBox1.Text & " is Already Dispatch, So You Can't Dispatch Again", MsgBoxStyle.Information, MsgTitle)
                    GridtxtMachineNo.TextBox1.Text = ""
                    GridtxtMachineNo.gridvis()
                    GridtxtMachineName.TextBox1.Text = ""
                    GridtxtMachineName.gridvis()
                    LBLEFT.Text = ""
                    GridtxtMachineNo.TextBox1.Focus()
                    cn.Close()
                    Exit Sub

                End If
                cn.Close()
            End If
            If GridtxtMachineNo.TextBox1.Text = "" Then
                GridtxtMachineName.TextBox1.Focus()
            Else
                ' Resolves Series and DocNo to the equipment's item name, and shows its item code
                ' in LBLEFT.
                sql = "SELECT MstItm.ItemNmE, TrnEQP.EQPNm " & _
                        "FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem " & _
                        "WHERE TrnEQP.Series = @Series AND TrnEQP.DocNo = @DocNo"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@Series", MName(0))
                cmd.Parameters.AddWithValue("@DocNo", MName(1))
                dr = cmd.ExecuteReader
                If dr.Read Then
                    GridtxtMachineName.TextBox1.Text = dr.GetString(0)
                    GridtxtMachineName.gridvis()
                    LBLEFT.Text = dr.GetString(1)
                    txtremarks.Focus()
                Else
                    MsgBox("Please Check The Machine No", MsgBoxStyle.Information, MsgTitle)
                    cn.Close()
                    GridtxtMachineNo.TextBox1.Focus()
                    Exit Sub
                End If
                cn.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reverse lookup from machine name: the first TrnEQP row for that item gives the Series-DocNo
    ''' text. No already-dispatched check runs here; btnsave1_Click runs it before saving.
    ''' </summary>
    Private Sub GridtxtMachineName_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtMachineName.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            ' An empty name keeps focus in place rather than moving on.
            If GridtxtMachineName.TextBox1.Text = "" Then
                GridtxtMachineName.TextBox1.Focus()
            Else
                sql = "SELECT TrnEQP.Series, TrnEQP.DocNo, TrnEQP.EQPNm FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE MstItm.ItemNmE = @ItemName"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemName", GridtxtMachineName.TextBox1.Text)
                dr = cmd.ExecuteReader
                If dr.Read Then
                    GridtxtMachineNo.TextBox1.Text = dr.GetString(0) & "-" & dr.GetInt64(1).ToString
                    GridtxtMachineNo.gridvis()
                    LBLEFT.Text = dr.GetString(2)
                    txtremarks.Focus()
                Else
                    MsgBox("Please Check The Machine Name", MsgBoxStyle.Information, MsgTitle)
                    GridtxtMachineNo.TextBox1.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub txtremarks_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtremarks.KeyPress
        If Asc(e.KeyChar) = 13 Then
            btnsave1.Focus()
        End If
    End Sub
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        Call NewData()
    End Sub
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' A closed month blocks insert, update and delete alike, based on the dispatch date
        ' entered.
        If ChkMonthEnd("Dispatch Machine", mtbdispatchdate.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop) : Exit Sub
        End If
        ' Save permission is worked out again for the current mode, because builddata switches to
        ' edit mode without touching the button.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, 0, 1)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, 0, 1)
        End If
        ' If the mode's right is missing, the form is reset to insert mode, and NewData re-enables
        ' save only when Add is granted. E.g. edit mode with Edit=0 and Add=1 ends with an empty
        ' insert form and the "Please Enter The Machine No" prompt.
        If btnsave1.Enabled = False Then
            Call NewData()
        End If
        If btnsave1.Enabled = False Then Exit Sub
        ' The duplicate-machine check is repeated here, because the machine text can change
        ' without Enter being pressed in its lookup.
        If GridtxtMachineNo.TextBox1.Text <> "" Then
            sql = "SELECT MachineNo FROM TrnDispatch WHERE MachineNo = @MachineNo AND IsEditDel = 'C' AND EntNo <> @EntNo"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@MachineNo", GridtxtMachineNo.TextBox1.Text) : cmd.Parameters.AddWithValue("@EntNo", If(lblmode.Text = "EDIT MODE", oldcode, "0"))
            dr = cmd.ExecuteReader
            If dr.Read Then
                MsgBox(GridtxtMachineNo.TextBox1.Text & " is Already Dispatch, So You Can't Dispatch Again", MsgBoxStyle.Information, MsgTitle)
                GridtxtMachineNo.TextBox1.Text = ""
                GridtxtMachineNo.gridvis()
                GridtxtMachineName.TextBox1.Text = ""
                GridtxtMachineName.gridvis()
                LBLEFT.Text = ""
                GridtxtMachineNo.TextBox1.Focus()
                cn.Close()
                Exit Sub
            End If
            cn.Close()
        Else
            MsgBox("Please Enter The Machine No", MsgBoxStyle.Information, MsgTitle)
            GridtxtMachineNo.TextBox1.Focus() : Exit Sub
        End If
        Call SaveData()
    End Sub
    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        If ChkMonthEnd("Dispatch Machine", mtbdispatchdate.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop) : Exit Sub
        End If
        Call DeleteData()
    End Sub
    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        Call SearchData()
        btnsave1.Enabled = IIf(URights.Edit = 0, 0, 1)
        btndelete1.Enabled = IIf(URights.Del = 0, 0, 1)
    End Sub
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Close()
    End Sub
    ''' <summary>
    ''' Resets the form for a new dispatch and proposes fresh entry and dispatch numbers.
    ''' </summary>
    Private Sub NewData()
        lblmode.Text = "INSERT MODE"
        mtbdispatchdate.Enabled = True
        ' The date is cleared here and filled with the server date after the numbers are
        ' generated.
        mtbdispatchdate.Text = ""

        Gridtxtdispatchseries.Enabled = True
        Gridtxtdispatchseries.TextBox1.Text = ""
        Gridtxtdispatchseries.gridvis()

        txtdispatchno.Enabled = True
        txtdispatchno.Text = ""

        GridtxtdispatchPartyNm.Enabled = True
        GridtxtdispatchPartyNm.TextBox1.Enabled = True
        GridtxtdispatchPartyNm.TextBox1.Text = ""
        GridtxtdispatchPartyNm.gridvis()

        GridtxtMachineNo.TextBox1.Text = ""
        GridtxtMachineNo.gridvis()

        GridtxtMachineName.TextBox1.Text = ""
        GridtxtMachineName.gridvis()

        LBLEFT.Text = ""
        txtremarks.Text = ""

        ' codegenerate runs again after fillseries, so txtcodeno ends up with the value from the
        ' second query.
        Call codegenerate()
        Call fillseries()
        Call codegenerate()

        mtbdispatchdate.Text = ServerDateTime
        mtbdispatchdate.Focus()
        ' Save is enabled in insert mode only when the Add right is granted.
        btnsave1.Enabled = IIf(URights.Add = 0, 0, 1)
    End Sub
    Private Sub SaveData()
        Dim res, res1, res3 As Integer
        Dim d2 As String
        Dim PSNo As Integer
        Dim MNo As Int32

        ' Required fields are checked in this order, and focus goes to the first one that is
        ' empty.
        If Gridtxtdispatchseries.TextBox1.Text = "" Then
            MsgBox("Enter The Series", MsgBoxStyle.Information, MsgTitle)
            Gridtxtdispatchseries.TextBox1.Focus() : Exit Sub
        End If
        If txtdispatchno.Text = "" Then
            MsgBox("Enter The Dispatch No", MsgBoxStyle.Information, MsgTitle)
            txtdispatchno.Focus() : Exit Sub
        End If
        If GridtxtMachineNo.TextBox1.Text = "" Then
            MsgBox("Enter The Machine No", MsgBoxStyle.Information, MsgTitle)
            GridtxtMachineNo.TextBox1.Focus() : Exit Sub
        End If
        If GridtxtMachineName.TextBox1.Text = "" Then
            MsgBox("Enter The Machine Name", MsgBoxStyle.Information, MsgTitle)
            GridtxtMachineName.TextBox1.Focus() : Exit Sub
        End If
        If GridtxtdispatchPartyNm.TextBox1.Text = "" Then
            MsgBox("Enter The Party Name", MsgBoxStyle.Information, MsgTitle)
            GridtxtdispatchPartyNm.TextBox1.Focus() : Exit Sub
        End If

        d2 = VB6.Format(mtbdispatchdate.Text, "dd/MMM/yyyy")

        If GridtxtdispatchPartyNm.TextBox1.Text = "" Then
        Else
            ' Turns the party name into its ledger code PSNo, which is stored as CdParty; the
            ' first matching ledger row is used.
            cmd = New SqlCommand("select cdled from mstledger where lednme=@PartyName", cn)
            cmd.Parameters.AddWithValue("@PartyName", GridtxtdispatchPartyNm.TextBox1.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            dr.Read()
            PSNo = dr.GetInt64(0)
            cn.Close()
        End If
        If GridtxtMachineNo.TextBox1.Text = "" Then
            GridtxtMachineName.TextBox1.Focus() : Exit Sub
        End If

        ' Splits the machine number again and reads EQPNm, converted to an Int32 in MNo and stored
        ' as MachineCode, so the code always matches the Series-DocNo text being saved.
        Dim MName() As String = GridtxtMachineNo.TextBox1.Text.Split("-"c)
        sql = "SELECT MstItm.ItemNmE, TrnEQP.EQPNm " & _
                "FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem " & _
                "WHERE TrnEQP.Series = @Series AND TrnEQP.DocNo = @DocNo"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Series", MName(0))
        cmd.Parameters.AddWithValue("@DocNo", MName(1))
        dr = cmd.ExecuteReader
        If dr.Read Then
            MNo = dr.GetString(1)
        Else
            MsgBox("Please Check The Machine No", MsgBoxStyle.Information, MsgTitle)
            GridtxtMachineNo.TextBox1.Focus()
            Exit Sub
        End If

        ' The insert transaction starts before the confirmation; answering No commits an empty
        ' transaction, res stays 0, and the form is left as it is.
        If lblmode.Text = "INSERT MODE" Then
            Try
                If ConCommit.State = ConnectionState.Closed Then
                    ConCommit.Open()
                End If
                Trans = ConCommit.BeginTransaction()
                CmdCommit.Transaction = Trans
                If MsgBox("Are U Sure Want To Insert", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    ' If another save has already taken this EntNo, codegenerate picks the next
                    ' free one before the insert.
                    cmd = New SqlCommand("select EntNo from TrnDispatch where EntNo='" & txtcodeno.Text & "'", cn)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        cn.Close()
                        Call codegenerate()
                    End If
                    cn.Close()

                    ' The date is written as NULL when the mask is empty, otherwise as dd/MMM/yyyy
                    ' text. IsEditDel 'C' marks the row current and Data 'DSP' marks it as a
                    ' dispatch.
                    sql = "insert into TrnDispatch(EntNo,Series,DispatchNo,DispatchDt,CdParty," & _
                        "MachineNo,MachineCode,Remarks,CdUser,Host,IsEditDel,Data,Branchno) values(" & _
                        "@EntNo,@Series,@DispatchNo," & _
                         IIf(mtbdispatchdate.Text.Trim.Equals("/  /"), "NULL", "'" & VB6.Format(mtbdispatchdate.Text, "dd/MMM/yyyy") & "'") & _
                        ",'" & _
                            PSNo.ToString & "',@MachineNo,'" & MNo.ToString & "'," & _
                            "@Remarks,'" & _
                            UserCode.ToString & "','" & host1.ToString & "','" & "C" & "','" & "DSP" & "','" & branchno.ToString & "')"

                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                    CmdCommit.Parameters.AddWithValue("@Series", Gridtxtdispatchseries.TextBox1.Text)
                    CmdCommit.Parameters.AddWithValue("@DispatchNo", txtdispatchno.Text)
                    CmdCommit.Parameters.AddWithValue("@MachineNo", GridtxtMachineNo.TextBox1.Text)
                    CmdCommit.Parameters.AddWithValue("@Remarks", txtremarks.Text)
                    res = CmdCommit.ExecuteNonQuery
                End If
                Trans.Commit()
            Catch ex As Exception
                ' Rollback is tried only when the transaction still has a connection; a failure
                ' during rollback shows its own message before the insert-failure message.
                Try
                    If Trans.Connection IsNot Nothing Then
                        Trans.Rollback()
                    End If
                Catch excep As SqlException
                    If Trans.Connection IsNot Nothing Then
                        MsgBox("An exception of " & _
                               "type " & excep.GetType().ToString() & _
                               " was encountered while attempting " & _
                               "to roll back the transaction.")
                    End If
                End Try
                MsgBox("Data Not Inserted " & vbCr & _
                              "An exception of type " & ex.GetType().ToString() & _
                              " was encountered while inserting the data.")
                Exit Sub
            Finally
                CmdCommit.Dispose()
                ConCommit.Close()
                Trans.Dispose()
            End Try
            ' Success is reported only when the insert changed rows; the form then resets to a new
            ' entry.
            If res > 0 Or res1 > 0 Then
                MsgBox("Record Is Successfully Inserted !!", , MsgTitle)

                Call NewData()
                cn.Close()
            Else
                Exit Sub
            End If
        Else
            ' An edit keeps history: the old row is marked 'E' with the user, host and time in the
            ' Del columns, and a new 'C' row is inserted in the same transaction.
            If MsgBox("Are U Sure Want To Update", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Try
                    If ConCommit.State = ConnectionState.Closed Then
                        ConCommit.Open()
                    End If
                    Trans = ConCommit.BeginTransaction()
                    CmdCommit.Transaction = Trans

                    'for Edit Coding
                    sql = "Update TrnDispatch set IsEditDel='E',DelCdUser='" & _
                            UserCode.ToString & "',DelUserDt=Getdate(), DelHost='" & _
                            host1.ToString & "' where EntNo='" & _
                            oldcode & "'"

                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    CmdCommit.Parameters.Clear()
                    res3 = CmdCommit.ExecuteNonQuery
                    ' If no row matched oldcode, the method exits before Commit; the Finally block
                    ' still closes ConCommit and disposes the uncommitted transaction.
                    If res3 > 0 Then
                    Else
                        MsgBox("Record Is Not Updated !!", , MsgTitle)
                        Exit Sub
                    End If

                    ' The replacement row gets a new entry number; the old number survives only in
                    ' CdOldEnt.
                    Call codegenerate()

                    ' Read uncommitted lets this lookup on cn run without waiting on rows locked
                    ' by the still-open transaction on ConCommit.
                    cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select EntNo from TrnDispatch where EntNo='" & txtcodeno.Text & "'", cn)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        cn.Close()
                        Call codegenerate()
                    End If
                    cn.Close()
                    ' Same column layout as the insert path, plus CdOldEnt linking back to the row
                    ' marked 'E' above.
                    sql = "insert into TrnDispatch(EntNo,Series,DispatchNo,DispatchDt,CdParty," & _
                        "MachineNo,MachineCode,Remarks,CdUser,Host,IsEditDel,CdOldEnt,Data,Branchno) values(" & _
                        "@EntNo,@Series,@DispatchNo," & _
                        IIf(mtbdispatchdate.Text.Trim.Equals("/  /"), "NULL", "'" & VB6.Format(mtbdispatchdate.Text, "dd/MMM/yyyy") & "'") & _
                        ",'" & _
                            PSNo.ToString & "',@MachineNo,'" & MNo.ToString & "'," & _
                            "@Remarks,'" & _
                            UserCode.ToString & "','" & host1.ToString & "','" & "C" & "','" & oldcode.ToString & "','" & "DSP" & "','" & branchno.ToString & "')"

                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                    CmdCommit.Parameters.AddWithValue("@Series", Gridtxtdispatchseries.TextBox1.Text)
                    CmdCommit.Parameters.AddWithValue("@DispatchNo", txtdispatchno.Text)
                    CmdCommit.Parameters.AddWithValue("@MachineNo", GridtxtMachineNo.TextBox1.Text)
                    CmdCommit.Parameters.AddWithValue("@Remarks", txtremarks.Text)
                    'For Insert Coding
                    res = CmdCommit.ExecuteNonQuery
                    Trans.Commit()
                Catch ex As Exception
                    Try
                        If Trans.Connection IsNot Nothing Then
                            Trans.Rollback()
                        End If
                    Catch excep As SqlException
                        If Trans.Connection IsNot Nothing Then
                            MsgBox("An exception of " & _
                                   "type " & excep.GetType().ToString() & _
                                   " was encountered while attempting " & _
                                   "to roll back the transaction.")
                        End If
                    End Try
                    MsgBox("Data Not Inserted " & vbCr & _
                                  "An exception of type " & ex.GetType().ToString() & _
                                  " was encountered while inserting the data.")
                    Exit Sub
                Finally
                    CmdCommit.Dispose()
                    ConCommit.Close()
                    Trans.Dispose()
                End Try

                ' res3 is already known to be positive at this point, so reaching here after a
                ' commit reports success and resets the form.
                If res > 0 Or res3 > 0 Then
                    MsgBox("Record Is Successfully Updated !!", , MsgTitle)


                    Call NewData()
                    cn.Close()
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Soft delete: the loaded row is marked 'D' with user, host and time. It does nothing unless a
    ''' record was loaded from search (edit mode).
    ''' </summary>
    Private Sub DeleteData()
        Dim del As Integer
        If lblmode.Text = "EDIT MODE" Then
            Try
                If ConCommit.State = ConnectionState.Closed Then
                    ConCommit.Open()
                End If
                Trans = ConCommit.BeginTransaction()
                CmdCommit.Transaction = Trans
                ' The transaction is opened before the prompt; answering No commits nothing, del
                ' stays 0, and "Record Is Not Deleted" is shown.
                If MsgBox("Are U Sure Want To Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    sql = "Update TrnDispatch set IsEditDel='D',DelCdUser='" & _
                            UserCode.ToString & "',DelUserDt=Getdate(), DelHost='" & _
                            host1.ToString & "' where EntNo='" & _
                            oldcode & "' "

                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    CmdCommit.Parameters.Clear()
                    'For Edit Coding
                    del = CmdCommit.ExecuteNonQuery
                End If
                Trans.Commit()
            Catch ex As Exception
                Try
                    If Trans.Connection IsNot Nothing Then
                        Trans.Rollback()
                    End If
                Catch excep As SqlException
                    If Trans.Connection IsNot Nothing Then
                        MsgBox("An exception of " & _
                               "type " & excep.GetType().ToString() & _
                               " was encountered while attempting " & _
                               "to roll back the transaction.")
                    End If
                End Try
                MsgBox("Data Not Deleted " & vbCr & _
                              "An exception of type " & ex.GetType().ToString() & _
                              " was encountered while inserting the data.")
                Exit Sub
            Finally
                CmdCommit.Dispose()
                ConCommit.Close()
                Trans.Dispose()
            End Try


            If del > 0 Then
                MsgBox("Record Is Deleted !!", , MsgTitle)
                Call NewData()
            Else
                MsgBox("Record Is Not Deleted !!", , MsgTitle)
            End If
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Swaps the entry panel for the search panel and prepares the filter controls.
    ''' </summary>
    Private Sub SearchData()
        Panel1.Visible = False
        Panel2.Visible = True
        lbltitle.Visible = False
        lblmode.Visible = False
        lblsearch.Visible = True
        ' Setting Rows to 1 and then 2 clears earlier results, leaving the header and one empty
        ' row.
        MSF.Rows = 1
        MSF.Rows = 2
        Panel2.Top = 31
        Panel2.Left = 3
        Call filldspno()
        Call SetFromToDate()
        chkdspno.Focus()
    End Sub

    ''' <summary>
    ''' Fills the dispatch-number choices with the distinct numbers of current rows in this branch,
    ''' across all series.
    ''' </summary>
    Private Sub filldspno()
        sql = "SELECT dISTINCT DispatchNo FROM TrnDispatch where IsEditDel='C' And TrnDispatch.BranchNo='" & branchno.ToString & "' Order By DispatchNo "
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        cmbdspnosearch.Items.Clear()
        While dr.Read
            cmbdspnosearch.Items.Add(dr.GetInt64(0))
        End While
    End Sub
    ''' <summary>
    ''' accountye is split on spaces; elements 0 and 5 are treated as the start and end dates of the
    ''' account year.
    ''' </summary>
    Sub SetFromToDate()
        Dim [cdate] As String
        Dim arr() As String
        [cdate] = VB6.Format(ServerDateTime, "dd/mm/yyyy")
        arr = accountye.Split(" "c)
        ' If today lies inside that year, the range runs from day 01 of sermon/seryear up to
        ' today; otherwise it spans the whole account year.
        If Not (CDate([cdate]) < CDate(arr(0)) OrElse CDate([cdate]) > CDate(arr(5))) Then
            dtpfrom.Text = "01" & "/" & sermon & "/" & seryear
            dtpto.Text = [cdate]
        Else
            dtpfrom.Text = arr(0)
            dtpto.Text = arr(5)
        End If
    End Sub

    ''' <summary>
    ''' Builds the search query from the enabled filters and the chosen sort, then hands it to
    ''' findrecords through cmd.
    ''' </summary>
    Private Sub btnfind1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind1.Click
        Dim dspdtfrom, dspdtto As String
        dspdtfrom = VB6.Format(dtpfrom.Value, "dd/mmm/yyyy")
        dspdtto = VB6.Format(dtpto.Value, "dd/mmm/yyyy")
        ' "WHERE 1 = 1" lets each optional filter be appended with a leading And.
        sql = "SELECT TrnDispatch.Series, TrnDispatch.DispatchNo, TrnDispatch.DispatchDt, MstLedger.LedNmE AS PartyName, " & _
                  "MstItm.ItemNmE AS EqpName, TrnDispatch.EntNo,TrnDispatch.MachineNo FROM TrnDispatch INNER JOIN " & _
                  "MstLedger ON TrnDispatch.CdParty = MstLedger.CdLed INNER JOIN " & _
                  "MstItm ON TrnDispatch.MachineCode = MstItm.CdItem " & _
                  "WHERE 1 = 1 AND TrnDispatch.IsEditDel = 'C' AND TrnDispatch.BranchNo = '" & branchno.ToString & "' AND TrnDispatch.Data = 'DSP'"
        If chkdspdate.Checked = True Then
            ' When both date texts are empty, the date filter is skipped with a message and the
            ' search runs without it.
            If dtpfrom.Text = "" And dtpto.Text = "" Then
                MsgBox("First Insert The From & To Date !!! ")
            Else
                sql = sql & " And TrnDispatch.DispatchDt BETWEEN '" & dspdtfrom & "' AND '" & dspdtto & "'"
            End If
        End If
        ' The filter depends on the combo's text, not on chkdspno, and the series always comes
        ' from Gridtxtdspnosearch.
        If Not cmbdspnosearch.Text = "" Then
            sql = sql & " And TrnDispatch.Series = @Series and TrnDispatch.DispatchNo = @DispatchNo"
        End If
        If Not Gridtxtpartysearch.TextBox1.Text = "" Then
            sql = sql & " And MstLedger.LedNmE = @PartyName"
        End If
        sql = sql & " Order By "
        ' The sort column is dispatch number, party or date, following the radio buttons;
        ' rbdescending adds Desc.
        If rbdspno.Checked = True Then
            sql = sql & "TrnDispatch.DispatchNo"
        Else
            If rbparty.Checked = True Then
                sql = sql & "MstLedger.LedNmE"
            Else
                If rbdspdt.Checked = True Then
                    sql = sql & "TrnDispatch.DispatchDt"
                End If
            End If
        End If
        If rbdescending.Checked = True Then
            sql = sql & " Desc"
        End If
        cmd = New SqlCommand(sql, cn)
        ' Parameters are added under the same conditions that added their placeholders, so the
        ' names always match the SQL text.
        If Not cmbdspnosearch.Text = "" Then
            cmd.Parameters.AddWithValue("@Series", Gridtxtdspnosearch.TextBox1.Text)
            cmd.Parameters.AddWithValue("@DispatchNo", cmbdspnosearch.Text)
        End If
        If Not Gridtxtpartysearch.TextBox1.Text = "" Then
            cmd.Parameters.AddWithValue("@PartyName", Gridtxtpartysearch.TextBox1.Text)
        End If
        Call findrecords()
    End Sub

    ''' <summary>
    ''' Writes one grid row per record: column 0 serial, 1 Series-No, 2 date, 3 party, 4 item, 5
    ''' EntNo, 6 machine number.
    ''' </summary>
    Sub findrecords()

        Dim str As String = ""
        cn.Close()
        cn.Open()
        k = 1
        dr = cmd.ExecuteReader
        MSF.Rows = 1
        MSF.Rows = 2
        Dim srno As Integer
        Dim seri As Integer
        srno = 0
        seri = 0

        While dr.Read
            seri = seri + 1
            MSF.TextMatrix(k, 0) = seri
            j = 1
            ' The grid grows one row ahead of the data, so three records leave Rows at 5: header,
            ' three filled rows and one blank row.
            MSF.Rows = MSF.Rows + 1

            If Convert.ToString(dr.GetValue(0)) <> " " And Not (dr.IsDBNull(0)) Then
                str = dr.GetString(0)
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And Not (dr.IsDBNull(1)) Then
                srno = dr.GetInt64(1)
            End If
            ' str is built from the series and number read just above, e.g. "EQ" and 12 give
            ' "EQ-12".
            str = str & "-" & srno.ToString
            MSF.TextMatrix(k, j) = str.ToString
            j = 2
            If Convert.ToString(dr.GetValue(2)) <> " " And Not (dr.IsDBNull(2)) Then
                Dim dt As Date = dr.GetDateTime(2)
                str = dt.ToShortDateString
                MSF.TextMatrix(k, j) = str.ToString
            End If
            j = 3
            If Convert.ToString(dr.GetValue(3)) <> " " And Not (dr.IsDBNull(3)) Then
                str = dr.GetString(3)
                MSF.TextMatrix(k, j) = str.ToString
            End If
            j = 4
            If Convert.ToString(dr.GetValue(4)) <> " " And Not (dr.IsDBNull(4)) Then
                str = dr.GetString(4)
                MSF.TextMatrix(k, j) = str.ToString
            End If
            j = 5
            ' Column 5 holds EntNo, which the grid's double-click and Enter handlers pass to
            ' builddata.
            If Convert.ToString(dr.GetValue(5)) <> " " And Not (dr.IsDBNull(5)) Then
                str = dr.GetInt64(5)
                MSF.TextMatrix(k, j) = str.ToString
            End If
            j = 6
            If Convert.ToString(dr.GetValue(6)) <> " " And Not (dr.IsDBNull(6)) Then
                str = dr.GetString(6)
                MSF.TextMatrix(k, j) = str.ToString
            End If
            k = k + 1
        End While
    End Sub
    ''' <summary>
    ''' Returns to the entry panel without loading a record, so the mode and fields stay as they
    ''' were.
    ''' </summary>
    Private Sub btnclose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose1.Click
        Panel1.Visible = True
        Panel2.Visible = False
        lbltitle.Visible = True
        lblmode.Visible = True
        lblsearch.Visible = False
    End Sub
    ''' <summary>
    ''' Unchecking only disables the controls; any text left in cmbdspnosearch still filters in
    ''' btnfind1_Click.
    ''' </summary>
    Private Sub chkdspno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdspno.Click
        If chkdspno.Checked Then
            Gridtxtdspnosearch.Enabled = True
            cmbdspnosearch.Enabled = True
            Gridtxtdspnosearch.Focus()
        Else
            Gridtxtdspnosearch.Enabled = False
            cmbdspnosearch.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Unchecking also clears the party text, which is what removes the party filter from the next
    ''' search.
    ''' </summary>
    Private Sub chkparty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkparty.Click
        If chkparty.Checked Then
            Gridtxtpartysearch.Enabled = True
            Gridtxtpartysearch.Focus()
        Else
            Gridtxtpartysearch.TextBox1.Text = ""
            Gridtxtpartysearch.gridvis()
            Gridtxtpartysearch.Enabled = False
        End If
    End Sub
    Private Sub chkdspdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdspdate.Click
        If chkdspdate.Checked Then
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
    Private Sub Gridtxtdspnosearch_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtdspnosearch.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            cmbdspnosearch.Focus()
        End If
    End Sub
    Private Sub cmbdspnosearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbdspnosearch.KeyPress
        If Asc(e.KeyChar) = 13 Then
            chkparty.Focus()
        End If
    End Sub
    Private Sub Gridtxtpartysearch_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtpartysearch.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            chkdspdate.Focus()
        End If
    End Sub
    ''' <summary>
    ''' oldcode is set before the blank test, so double-clicking the trailing blank row sets it to
    ''' "" and loads nothing.
    ''' </summary>
    Private Sub MSF_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.DblClick
        oldcode = MSF.TextMatrix(MSF.Row, 5)
        If MSF.TextMatrix(MSF.Row, 5) <> "" Then
            Call builddata(MSF.TextMatrix(MSF.Row, 5))
        Else
            Exit Sub
        End If
    End Sub

    Private Sub MSF_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent
        ' Enter on a grid row acts like a double-click.
        If e.keyAscii = Keys.Enter Then
            oldcode = MSF.TextMatrix(MSF.Row, 5)
            If MSF.TextMatrix(MSF.Row, 5) <> "" Then
                Call builddata(MSF.TextMatrix(MSF.Row, 5))
            Else
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads a dispatch by EntNo into the entry panel in edit mode, whatever its IsEditDel state.
    ''' </summary>
    Private Sub builddata(ByVal entno1 As Integer)
        Panel2.Visible = False
        lbltitle.Visible = True
        lblmode.Visible = True
        lblsearch.Visible = False
        lblmode.Text = "EDIT MODE"

        ' Series, number, date and party are locked, so an edit can change only machine and
        ' remarks.
        If lblmode.Text = "EDIT MODE" Then
            Gridtxtdispatchseries.Enabled = False
            txtdispatchno.Enabled = False
            mtbdispatchdate.Enabled = False
            GridtxtdispatchPartyNm.TextBox1.Enabled = False
        End If
        Panel1.Visible = True

        ' The inner joins mean the row loads only if its party and machine item still exist in the
        ' master tables.
        sql = "SELECT TrnDispatch.EntNo, TrnDispatch.Series, TrnDispatch.DispatchNo, TrnDispatch.DispatchDt, " & _
                "MstLedger.LedNmE AS PartyName, TrnDispatch.MachineNo, MstItm.ItemNmE AS EqpName, TrnDispatch.Remarks " & _
                "FROM TrnDispatch INNER JOIN MstLedger ON TrnDispatch.CdParty = MstLedger.CdLed " & _
                "INNER JOIN MstItm ON TrnDispatch.MachineCode = MstItm.CdItem " & _
                "WHERE TrnDispatch.EntNo = '" & entno1.ToString & "'"

        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If Convert.ToString(dr.GetValue(0)) <> " " And Not (dr.IsDBNull(0)) Then
                txtcodeno.Text = dr.GetInt64(0)
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And Not (dr.IsDBNull(1)) Then
                Gridtxtdispatchseries.TextBox1.Text = dr.GetString(1)
                Gridtxtdispatchseries.gridvis()
            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And Not (dr.IsDBNull(2)) Then
                txtdispatchno.Text = dr.GetInt64(2)
            End If
            If Convert.ToString(dr.GetValue(3)) <> " " And Not (dr.IsDBNull(3)) Then
                Dim dt As Date = dr.GetDateTime(3)
                mtbdispatchdate.Text = dt.Date
            End If
            If Convert.ToString(dr.GetValue(4)) <> " " And Not (dr.IsDBNull(4)) Then
                GridtxtdispatchPartyNm.TextBox1.Text = dr.GetString(4)
                GridtxtdispatchPartyNm.gridvis()
            End If
            If Convert.ToString(dr.GetValue(5)) <> " " And Not (dr.IsDBNull(5)) Then
                GridtxtMachineNo.TextBox1.Text = dr.GetString(5)
            End If
            If Convert.ToString(dr.GetValue(6)) <> " " And Not (dr.IsDBNull(6)) Then
                GridtxtMachineName.TextBox1.Text = dr.GetString(6)
                GridtxtMachineName.gridvis()
            End If
            If Convert.ToString(dr.GetValue(7)) <> " " And Not (dr.IsDBNull(7)) Then
                txtremarks.Text = dr.GetString(7)
            End If
        Else
            ' If no row is found, the edit mode and locks set above stay in place.
            MsgBox("Record Not Fetch !!", , MsgTitle)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' A date picked in DTP1 is copied into the masked date box, and entry continues at the series.
    ''' </summary>
    Private Sub DTP1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTP1.ValueChanged
        mtbdispatchdate.Text = DTP1.Text
        Gridtxtdispatchseries.TextBox1.Focus()
    End Sub
End Class
End Namespace
