' Records scrap material returned from equipment. An entry panel captures the date, series and
' number, equipment, weight in KG and two employees, and a search panel lists the saved returns of
' the branch. For a new entry, codegenerate proposes an EntNo and fillseries proposes a per-series
' number. Saving looks up the equipment code and the employee ids, then writes inside a
' transaction on ConCommit. Editing never overwrites a row: UpdateProc marks the old row 'E' and
' inserts a replacement that points back through CdOldEnt, and deleting marks the row 'D'. Opening
' a row from the search grid stores its EntNo in oldcode, which both of those steps need, and the
' KG entered is capped by an in-process quantity computed for the chosen equipment.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
''' <summary>
''' Rows written to TrnScrapReturn always carry Data 'SRM' and the current branch. fillseries,
''' fillSRMno and the find query count only rows with IsEditDel 'C', while codegenerate counts every
''' row.
''' </summary>
Public Class Frm_ScrapMaterialReturn
    ''' <summary>
    ''' Shared by nearly every method, and each query replaces it, so a value taken from it holds
    ''' only until the next database call.
    ''' </summary>
    Dim cmd As SqlCommand
    ''' <summary>
    ''' Readers are reassigned without being closed; instead, their connection is closed and
    ''' reopened before most new commands.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' k is the grid row being filled in findrecords and the affected-row count in DeleteData; j is
    ''' the grid column in findrecords.
    ''' </summary>
    Dim k As Integer = 0, j As Integer = 0
    ''' <summary>
    ''' EntNo of the record opened from the search grid. DeleteData and UpdateProc both target this
    ''' row, so it must be set through MSF1 before either runs in edit mode.
    ''' </summary>
    Dim oldcode As String
    ''' <summary>
    ''' Filled by UserRights, where a flag value of 1 grants that right and 0 withholds it. The
    ''' save, delete and search buttons are re-enabled from these flags.
    ''' </summary>
    Dim URights As URR    'for User Rights

    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

#Region "Form Load Events"

    ''' <summary>
    ''' Prepares the entry panel with proposed numbers, configures every lookup box with its query,
    ''' field and table, and finally applies the user's rights to the save and delete buttons.
    ''' </summary>
    Private Sub Frm_ScrapMaterialReturn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The date filter starts checked, matching the enabled date controls, so a first search is
        ' limited to the range SetFromToDate fills in.
        chksrmdate.Checked = True
        lblfrom.Enabled = True
        dtpfrom.Enabled = True
        lblto.Enabled = True
        dtpto.Enabled = True

        'open the connection
        condb()
        CenterForm(Me)
        ServerDate()
        ' codegenerate proposes the next EntNo, then fillseries loads the default series and the
        ' next scrap return number within it.
        Call codegenerate()
        Call fillseries()

        ' The search panel stays hidden until SearchData shows it.
        Panel2.Visible = False

        'Equipment No, Name
        GridtxtEQPNo.DbQuery = "SELECT Series + '-' + LTRIM(STR(DocNo)) AS EqpNo FROM TrnEQP WHERE (NOT (Series + '-' + LTRIM(STR(DocNo)) IS NULL)) AND (NOT (EndDt IS NULL))"
        ' The equipment lookup lists only equipment that has an end date. Its values take the
        ' 'Series-DocNo' form that GridtxtEQPNo_TKeyPress, InsertProc and UpdateProc later split
        ' on '-'.
        GridtxtEQPNo.fieldnm = "Series + '-' + LTRIM(STR(DocNo))"
        GridtxtEQPNo.TabNm = "TrnEQP"
        ' Names come from MstItm through TrnEQP.EQPNm, again only for equipment with an end date.
        GridtxtEQPName.DbQuery = "SELECT MstItm.ItemNmE FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem where (NOT (EndDt IS NULL))"
        GridtxtEQPName.fieldnm = "ItemNmE"
        GridtxtEQPName.TabNm = "TrnEQP"

        'Receiver
        GridtxtReceivedBy.DbQuery = "select empnm from MstEmp where Status = 'Y' order by empnm"
        ' Only employees with Status 'Y' are offered, the same filter the Enter-key checks apply.
        GridtxtReceivedBy.fieldnm = "empnm"
        GridtxtReceivedBy.TabNm = "MstEmp"

        'Entry By
        GridtxtEntryBy.DbQuery = "select empnm from MstEmp where status = 'Y' order by empnm"
        GridtxtEntryBy.fieldnm = "empnm"
        GridtxtEntryBy.TabNm = "MstEmp"

        ' Search series are limited to this branch and to SRM rows, but include rows of any
        ' IsEditDel state.
        Gridtxtseriessrch.DbQuery = "SELECT DISTINCT Series FROM TrnScrapReturn WHERE BranchNo = '" + branchno.ToString + "' AND Data = 'SRM' ORDER BY Series"
        Gridtxtseriessrch.fieldnm = "Series"
        Gridtxtseriessrch.TabNm = "TrnScrapReturn"

        ' Only receivers named on live ('C') SRM rows of this branch appear, so a name is listed
        ' only while such a row exists.
        Gridtxtrecbysrch.DbQuery = "SELECT MstEmp.empnm FROM TrnScrapReturn INNER JOIN MstEmp ON TrnScrapReturn.ReceivedBy = MstEmp.empid WHERE TrnScrapReturn.Data = 'SRM' AND TrnScrapReturn.IsEditDel = 'C' AND TrnScrapReturn.BranchNo = '" + branchno.ToString + "' ORDER BY MstEmp.empnm"
        Gridtxtrecbysrch.fieldnm = "empnm"
        Gridtxtrecbysrch.TabNm = "TrnScrapReturn"

        UserRights()

    End Sub

#End Region

#Region "Comman SUB FUNCTION for all Forms"

    ''' <summary>
    ''' Shows the granted rights as letters and enables buttons from them. Example: a user with only
    ''' Add and View sees 'AV', delete is disabled, and save is enabled because either Add or Edit
    ''' suffices here; btnsave1_Click later narrows this to the right that matches the current mode.
    ''' </summary>
    Public Sub UserRights()
        Get_Right(UserCode, MDIParent1.ScrapMaterialReturnToolStripMenuItem.Tag, branch, 1, URights)
        Dim rightsText As String = ""
        If URights.Add = 1 Then rightsText = rightsText & "A"
        If URights.Edit = 1 Then rightsText = rightsText & "E"
        If URights.Del = 1 Then rightsText = rightsText & "D"
        If URights.Fshow = 1 Then rightsText = rightsText & "F"
        If URights.VEIW = 1 Then rightsText = rightsText & "V"
        If URights.Printing = 1 Then rightsText = rightsText & "P"
        LblRight.Text = rightsText
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Proposes the next EntNo for this branch into txtcodeno. The branch sits in the millions part
    ''' of EntNo, so the query keeps rows whose EntNo divided by 1,000,000 equals the branch and
    ''' takes the largest. Example: branch 3 with no rows gives '3' &amp; '000001' = 3000001, and a
    ''' largest value of 3000041 gives 3000042. Rows of every IsEditDel state count, so numbers of
    ''' edited or deleted rows are not reused.
    ''' </summary>
    Public Sub codegenerate()
        Try
            ' Read Uncommitted lets this lookup read past rows locked by open transactions. That
            ' includes the row UpdateProc has just marked 'E' in its still-open transaction on
            ' ConCommit when it calls this method.
            cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select top 1 EntNo from TrnScrapReturn where EntNo/1000000=@Branch order by EntNo desc ", cn)
            cmd.Parameters.AddWithValue("@Branch", Convert.ToString(branch))
            ' Closed first because an earlier step may have left the connection open, and opening
            ' an already open SqlConnection throws.
            cn.Close()
            cn.Open()
            ' ExecuteScalar returns Nothing when no row matches, and Convert.ToString turns that
            ' into an empty string, which selects the first-number branch.
            Dim rt As String = Convert.ToString(cmd.ExecuteScalar)
            If rt = "" Then
                txtcodeno.Text = Convert.ToString(branch) & "000001"
            Else
                ' Parsing as Int32 limits EntNo to 2,147,483,647, which under this layout means
                ' branch numbers up to 2147.
                txtcodeno.Text = Convert.ToString(Convert.ToInt32(rt) + 1)
            End If
            cn.Close()

        Catch ex As Exception
            ' On any failure txtcodeno is emptied so an earlier number is not reused.
            txtcodeno.Text = ""
            MsgBox(ex.Message)
        End Try
        cn.Close()
    End Sub

    ''' <summary>
    ''' Loads the default series from MstProperty into Gridtxtscrapseries, then sets txtscrapno to
    ''' one more than the largest ScrapReturnNo among live rows of that series and branch. Example:
    ''' a largest value of 57 gives 58. With no matching rows, MAX returns a single NULL row, so
    ''' dr.Read succeeds and the IsDBNull test sets 1. The second query uses whatever series text
    ''' the first step left, even an empty one.
    ''' </summary>
    Public Sub fillseries()
        Dim ls3 As Double
        'get series from property master
        cmd = New SqlCommand("select Provalt from MstProperty where Proform='SERIES' AND ProNm='Scrap_Return'", cn)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' VB's And evaluates both sides, so GetValue is read even for NULL; Convert.ToString
            ' turns DBNull into an empty string instead of failing.
            If (Convert.ToString(dr.GetValue(0)) <> " ") And dr.IsDBNull(0) = False Then
                Gridtxtscrapseries.TextBox1.Text = dr.GetString(0)
                Gridtxtscrapseries.gridvis()
            Else
                Gridtxtscrapseries.TextBox1.Text = ""
                Gridtxtscrapseries.gridvis()
            End If
        End If
        cn.Close()

        sql = "select Max(ScrapReturnNo) from TrnScrapReturn where Series = @Series and IsEditDel='C' And TrnScrapReturn.BranchNo=@BranchNo"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Series", Gridtxtscrapseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@BranchNo", branchno.ToString)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If (Convert.ToString(dr.GetValue(0)) <> " ") And dr.IsDBNull(0) = False Then
                ' The value is read as a 64-bit integer, so this read needs ScrapReturnNo to be a
                ' bigint column.
                ls3 = dr.GetInt64(0)
                ls3 = ls3 + 1
                txtscrapno.Text = ls3
            Else
                txtscrapno.Text = 1
            End If
        End If
        cn.Close()

    End Sub

#End Region

#Region "GroupBox Repaint Events Function"

    ''' <summary>
    ''' Each Paint handler in this region only passes the form or panel to a shared repaint routine
    ''' and keeps no state.
    ''' </summary>
    Private Sub Frm_ScrapMaterialReturn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
    Private Sub Panel8_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub
    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub
    Private Sub Panel9_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel9.Paint
        GropboxRePaint(Panel9)
    End Sub
    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub
    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

#End Region

#Region "Date "

    ''' <summary>
    ''' Enter moves along the entry chain. An empty mask, which trims to '/  /', is first filled
    ''' with ServerDateTime.
    ''' </summary>
    Private Sub mtbscrapretdate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbscrapretdate.KeyPress
        If (Asc(e.KeyChar) = 13) Then
            If mtbscrapretdate.Text.Trim = "/  /" Then
                mtbscrapretdate.Text = ServerDateTime
            End If
            Gridtxtscrapseries.TextBox1.Focus()
        End If
    End Sub
    Private Sub Gridtxtscrapseries_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtscrapseries.TKeyPress
        ' A typed space is removed again by sending Backspace, so series codes cannot contain
        ' spaces typed at the keyboard.
        If Asc(e.KeyChar) = 32 Then
            SendKeys.Send("{backspace}")
        End If
        If Asc(e.KeyChar) = 13 Then
            txtscrapno.Focus()
        End If
    End Sub
    Private Sub txtscrapno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtscrapno.KeyPress
        If (Asc(e.KeyChar) = 13) Then
            GridtxtEQPNo.TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' On Enter, fills the equipment name from the 'Series-DocNo' text and computes the in-process
    ''' KG for that equipment into txtInProcessQty. That value is the ceiling txtkg_KeyPress and
    ''' SaveData enforce. Example: 'EQ-15' splits into Series 'EQ' and DocNo '15'.
    ''' </summary>
    Private Sub GridtxtEQPNo_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtEQPNo.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            Dim data3() As String

            data3 = GridtxtEQPNo.TextBox1.Text.Split("-"c)

            ' With no number typed, focus goes to the name lookup, which can fill the number back
            ' in; the in-process steps below still run, with the empty number.
            If (GridtxtEQPNo.TextBox1.Text = "") Then
                GridtxtEQPName.TextBox1.Focus()
            Else
                sql = "SELECT MstItm.ItemNmE FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.Series = @Series AND TrnEQP.DocNo = @DocNo"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@Series", data3(0))
                cmd.Parameters.AddWithValue("@DocNo", data3(1))
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If (Convert.ToString(dr.GetValue(0)) <> " ") And dr.IsDBNull(0) = False Then
                        GridtxtEQPName.TextBox1.Text = dr.GetString(0)
                        txtkg.Focus()
                    End If
                End If
            End If
            ' Called before the sum query, which reads tempdb.dbo.Rpt_InProcess_EQP. builddata
            ' keeps the same order of these two steps.
            My.Forms.Frm_InProcessEquipment.fillitemlist1(GridtxtEQPNo.TextBox1.Text, Me.Name)
            sql = ""
            ' Within each group of Type, RMINo, RMI and Unit, SRM rows contribute their own
            ' InProcessQty. Other groups contribute issued minus issue-returned minus inward,
            ' floored at 0 and rounded to 2 places. Example: issued 100, returned 10 and inward 60
            ' give 30; inward 95 would give -5, which counts as 0.
            sql = " Select Str(isnull(sum(inprocessqty),0),10,3) From (Select    "
            sql = sql & " CASE WHEN TYPE='SRM' THEN Sum(InprocessQty) WHEN (SUM(IssQty) - SUM(IssRetQty)) - SUM(InwQty) < 0 THEN 0 "
            sql = sql & " ELSE round((SUM(IssQty) - SUM(IssRetQty)) - SUM(InwQty), 2) END AS InProcessQty"
            sql = sql & "  FROM tempdb.dbo.Rpt_InProcess_EQP"
            sql = sql & " GROUP BY  Type, RMINo, RMI, Unit  "
            ' AND binds tighter than OR, so a group is kept when it is in KG with a positive
            ' required quantity, or when its Type is SRM in any unit.
            sql = sql & " HAVING UNIT='KG' AND SUM(ReqQty) > 0 Or Type='SRM')temp"
            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            ' STR(...,10,3) returns right-aligned text of 10 characters with 3 decimals, such as '
            ' 30.000'. ISNULL makes an empty table give '     0.000'.
            txtInProcessQty.Text = cmd.ExecuteScalar
        End If
    End Sub
    
    ''' <summary>
    ''' Reverse lookup: a typed name fills the equipment number from the first TrnEQP row returned
    ''' for that item name. This path leaves txtInProcessQty as it was.
    ''' </summary>
    Private Sub GridtxtEQPName_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtEQPName.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            If GridtxtEQPName.TextBox1.Text = "" Then
                MsgBox("Please Enter The Equipment Name", MsgBoxStyle.Information, MsgTitle)
                GridtxtEQPName.TextBox1.Focus()
            Else
                sql = "SELECT TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) AS EQPNo FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE MstItm.ItemNmE = @ItemNmE"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNmE", GridtxtEQPName.TextBox1.Text)
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If (Convert.ToString(dr.GetValue(0)) <> " ") And dr.IsDBNull(0) = False Then
                        GridtxtEQPNo.TextBox1.Text = dr.GetString(0)
                        txtkg.Focus()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Val reads the leading number of the KG text, and the comparison converts the padded
    ''' in-process text to a number, so '    30.000' compares as 30. Example: 30 passes against 30,
    ''' while 30.5 is rejected.
    ''' </summary>
    Private Sub txtkg_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtkg.KeyPress
        If (Asc(e.KeyChar) = 13) Then
            If (txtkg.Text = "") Then
                MsgBox("Please Enter The Kg", MsgBoxStyle.Information, MsgTitle)
                txtkg.Focus()
            ElseIf Val(txtkg.Text) > txtInProcessQty.Text Then
                MsgBox("Please Enter The Qty Less Than Equal To In Process Qty", MsgBoxStyle.Information, MsgTitle)
                txtkg.Focus()
            Else
                GridtxtReceivedBy.TextBox1.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Accepts only the exact name of an active employee. At save time InsertProc or UpdateProc
    ''' looks the id up again by this name.
    ''' </summary>
    Private Sub GridtxtReceivedBy_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtReceivedBy.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            cmd = New SqlCommand("select empnm from MstEmp where status= 'Y' and empnm = @empnm", cn)
            cmd.Parameters.AddWithValue("@empnm", GridtxtReceivedBy.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If Not dr.Read Then
                MsgBox("Please Enter Valid Received By", MsgBoxStyle.Information, MsgTitle)
                GridtxtReceivedBy.TextBox1.Focus()
            Else
                GridtxtEntryBy.TextBox1.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies the same check to the entry employee; on success, focus moves to the save button.
    ''' </summary>
    Private Sub GridtxtEntryBy_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtEntryBy.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            cmd = New SqlCommand("select empnm from MstEmp where status= 'Y' and empnm = @empnm", cn)
            cmd.Parameters.AddWithValue("@empnm", GridtxtEntryBy.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If Not dr.Read Then
                MsgBox("Please Enter Valid Entry By", MsgBoxStyle.Information, MsgTitle)
                GridtxtEntryBy.TextBox1.Focus()
            Else
                btnsave1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picking a date in the picker copies its text into the masked date box and moves on to the
    ''' series.
    ''' </summary>
    Private Sub DTP1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTP1.ValueChanged
        mtbscrapretdate.Text = DTP1.Text
        Gridtxtscrapseries.TextBox1.Focus()
    End Sub

#End Region

#Region "Butoon Coding"

    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        NewData()
    End Sub
    ''' <summary>
    ''' A save passes three gates in order: the month is not closed, the date lies within stdate to
    ''' enddate, and the user holds the right for the mode (Add in INSERT MODE, Edit otherwise).
    ''' </summary>
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        'saving the data
        If ChkMonthEnd("Scrap Material Return", mtbscrapretdate.Text) Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        Else
            Dim ck As Date
            ck = CDate(mtbscrapretdate.Text)
            If ck < stdate Then
                MsgBox("Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
                mtbscrapretdate.Focus()
                Exit Sub
            ElseIf ck > enddate Then
                MsgBox("Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
                mtbscrapretdate.Focus()
                Exit Sub
            End If

            'only both condition matches than save procedure is called
            If lblmode.Text.ToUpper = "INSERT MODE" Then
                btnsave1.Enabled = IIf(URights.Add = 0, False, True)
            Else
                btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
            End If

            ' NewData resets Enabled from the Add right, so the second test reads that new value.
            ' A user with neither the right for the mode nor Add exits on a cleared form. A user
            ' with Add but no Edit lands in insert mode, and SaveData then checks the cleared
            ' fields.
            If btnsave1.Enabled = False Then NewData()
            If btnsave1.Enabled = False Then Exit Sub
            Call SaveData()
        End If

    End Sub
    ''' <summary>
    ''' A closed month is refused before DeleteData is reached, and DeleteData itself acts only in
    ''' EDIT MODE.
    ''' </summary>
    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        If ChkMonthEnd("Scrap Material Return", mtbscrapretdate.Text) Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        Else
            DeleteData()
        End If
    End Sub

    ''' <summary>
    ''' Rights are reapplied after the search panel opens: save follows Edit and delete follows Del,
    ''' because a record opened from the grid enters edit mode.
    ''' </summary>
    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        SearchData()
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

#End Region

#Region "Data Newly Inseret"

    ''' <summary>
    ''' Returns the form to INSERT MODE: clears every entry field, re-enables the key fields that
    ''' builddata disables, and proposes fresh numbers. Save is enabled only when the user has the
    ''' Add right.
    ''' </summary>
    Private Sub NewData()
        lblmode.Text = "INSERT MODE"
        mtbscrapretdate.Enabled = True
        mtbscrapretdate.Text = ""
        Gridtxtscrapseries.Enabled = True
        Gridtxtscrapseries.TextBox1.Text = ""
        Gridtxtscrapseries.gridvis()

        txtscrapno.Enabled = True
        txtscrapno.Text = ""
        GridtxtEQPNo.TextBox1.Text = ""
        GridtxtEQPNo.gridvis()
        GridtxtEQPName.TextBox1.Text = ""
        GridtxtEQPName.gridvis()

        txtkg.Text = ""
        GridtxtReceivedBy.TextBox1.Text = ""
        GridtxtReceivedBy.gridvis()
        GridtxtEntryBy.TextBox1.Text = ""
        GridtxtEntryBy.gridvis()

        Call codegenerate()
        Call fillseries()
        Call codegenerate()

        mtbscrapretdate.Focus()
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub

#End Region

#Region "Data Save"

    ''' <summary>
    ''' Checks the fields in on-screen order, stops at the first missing one and focuses it. Only
    ''' when all pass does it dispatch on lblmode.Text: INSERT MODE goes to InsertProc and anything
    ''' else to UpdateProc. This mode test is case-sensitive, unlike the one in btnsave1_Click.
    ''' </summary>
    Private Sub SaveData()
        If Gridtxtscrapseries.TextBox1.Text = "" Then
            MsgBox("Enter The Series", MsgBoxStyle.Information, MsgTitle)
            Gridtxtscrapseries.TextBox1.Focus()
        ElseIf txtscrapno.Text = "" Then
            MsgBox("Enter The Scrap Return No", MsgBoxStyle.Information, MsgTitle)
            txtscrapno.Focus()
        ElseIf GridtxtEQPNo.TextBox1.Text = "" Then
            MsgBox("Enter The Equipment No", MsgBoxStyle.Information, MsgTitle)
            GridtxtEQPNo.TextBox1.Focus()
        ElseIf GridtxtEQPName.TextBox1.Text = "" Then
            MsgBox("Enter The Equipment Name", MsgBoxStyle.Information, MsgTitle)
            GridtxtEQPName.TextBox1.Focus()
        ElseIf txtkg.Text = "" Then
            MsgBox("Enter The K.G.", MsgBoxStyle.Information, MsgTitle)
            txtkg.Focus()
        ElseIf Val(txtkg.Text) > txtInProcessQty.Text Then
            MsgBox("Please Enter The Qty Less Than Equal To In Process Qty", MsgBoxStyle.Information, MsgTitle)
            txtkg.Focus()
        ElseIf GridtxtReceivedBy.TextBox1.Text = "" Then
            MsgBox("Enter The Receiver Name", MsgBoxStyle.Information, MsgTitle)
            GridtxtReceivedBy.TextBox1.Focus()
        ElseIf GridtxtEntryBy.TextBox1.Text = "" Then
            MsgBox("Enter The Entry By Name", MsgBoxStyle.Information, MsgTitle)
            GridtxtEntryBy.TextBox1.Focus()
        Else
            'If INSERT MODE THEN INSERT PROC IS CALLED
            If lblmode.Text = "INSERT MODE" Then
                Call InsertProc()

                'ELSE UPDATE PROC CALLED
            Else
                Call UpdateProc()
            End If

        End If

    End Sub

#End Region

#Region "Data Delete"

    ''' <summary>
    ''' Deletes by marking, not removing: the row for oldcode gets IsEditDel 'D' plus the deleting
    ''' user, server time and host. That drops it from every query here that filters on 'C'.
    ''' </summary>
    Private Sub DeleteData()
        If lblmode.Text = "EDIT MODE" Then
            ' k is reset so that answering No reports 'Record Is Not Deleted' instead of reusing a
            ' count left by findrecords or an earlier delete.
            k = 0
            If MsgBox("Are U Sure Want To Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                sql = "Update TrnScrapReturn set IsEditDel='D' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where EntNo=@EntNo "
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                cmd.Parameters.AddWithValue("@DelHost", host1.ToString)
                cmd.Parameters.AddWithValue("@EntNo", oldcode)
                cn.Close()
                cn.Open()
                k = cmd.ExecuteNonQuery
                cn.Close()
            End If

            If k > 0 Then
                MsgBox("Record Is Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                NewData()
            Else
                MsgBox("Record Is Not Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
            End If
        End If
    End Sub

#End Region

#Region "Data Search"

    ''' <summary>
    ''' Swaps the entry panel for the search panel at a fixed position, resets the grid, and refills
    ''' the scrap number list and the default date range.
    ''' </summary>
    Private Sub SearchData()

        Panel1.Visible = False
        Panel2.Visible = True

        lbltitle.Visible = False
        lblmode.Visible = False
        lblsearch.Visible = True

        ' Setting Rows to 1 drops every data row, then setting it to 2 adds back one empty row
        ' under the header.
        MSF1.Rows = 1
        MSF1.Rows = 2

        Panel2.Top = 31
        Panel2.Left = 3
        fillSRMno()
        SetFromToDate()

        chksrmno.Focus()

    End Sub

#End Region

#Region "Data Insert"

    ''' <summary>
    ''' Resolves the equipment code and both employee ids by name, asks for confirmation, then
    ''' inserts one live SRM row inside a transaction on ConCommit. The lookups use cmd, outside
    ''' that transaction. mode1 receives the insert count, which decides whether the form is reset.
    ''' </summary>
    Private Sub InsertProc()
        Dim mode1, mode2 As Integer
        Dim add1 As String

        'local transaction for record insertion
        Try
            'open connection with transaction
            If ConCommit.State = ConnectionState.Closed Then
                ConCommit.Open()
            End If
            ' The transaction begins before validation, so every early Exit Sub below still passes
            ' through Finally, where disposing the uncommitted transaction rolls it back.
            Trans = ConCommit.BeginTransaction()
            CmdCommit.Transaction = Trans

            add1 = VB6.Format(mtbscrapretdate.Text, "dd/MMM/yyyy")
            Dim entby1, recvby1, eqpcode1 As Integer
            Dim data3() As String

            If GridtxtEQPNo.TextBox1.Text = "" Then
                GridtxtEQPNo.TextBox1.Focus()
                Exit Sub
            Else
                ' A number without '-' yields a single element, so reading data3(1) throws and the
                ' Catch reports the insert as failed.
                data3 = GridtxtEQPNo.TextBox1.Text.Split("-"c)
            End If

            sql = "SELECT MstItm.ItemNmE, TrnEQP.EQPNm FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.Series = @Series AND TrnEQP.DocNo = @DocNo"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@Series", data3(0))
            cmd.Parameters.AddWithValue("@DocNo", data3(1))
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' EQPNm is read as text and converted implicitly to the Integer eqpcode1, so a
                ' non-numeric code throws into the Catch.
                eqpcode1 = dr.GetString(1)
            Else
                MsgBox("Please Check The EQP No", MsgBoxStyle.Information, MsgTitle)
                GridtxtEQPNo.TextBox1.Focus()
                Exit Sub
            End If

            'receiver by
            If GridtxtReceivedBy.TextBox1.Text = "" Then
                GridtxtReceivedBy.TextBox1.Focus()
                Exit Sub
            End If
            sql = "SELECT empid FROM MstEmp WHERE Status = 'Y' and empnm = @empnm"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@empnm", GridtxtReceivedBy.TextBox1.Text)

            dr = cmd.ExecuteReader
            If dr.Read Then
                ' empid is read as a 64-bit value and narrowed to Integer; the insert later stores
                ' it as text.
                recvby1 = dr.GetInt64(0)
            Else
                MsgBox("Please Check The Receiver By", MsgBoxStyle.Information, MsgTitle)
                GridtxtReceivedBy.TextBox1.Focus()
                Exit Sub
            End If

            'entry by
            If GridtxtEntryBy.TextBox1.Text = "" Then
                GridtxtEntryBy.TextBox1.Focus()
                Exit Sub
            End If
            sql = "SELECT empid FROM MstEmp WHERE status= 'Y' and empnm = @empnm"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@empnm", GridtxtEntryBy.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then
                entby1 = dr.GetInt64(0)
            Else
                MsgBox("Please Check The Entry By", MsgBoxStyle.Information, MsgTitle)
                GridtxtEntryBy.TextBox1.Focus()
                Exit Sub
            End If

            ' Answering No skips the insert but still commits the empty transaction; mode1 stays 0
            ' and the method ends without a message.
            If MsgBox("Are U Sure Want To Insert", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                'If record exists the generate new code 
                cmd = New SqlCommand("select EntNo from TrnScrapReturn where EntNo=@EntNo", cn)
                cmd.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                ' If another save has already taken this EntNo, a new one is generated before the
                ' insert.
                If dr.Read Then
                    cn.Close()
                    codegenerate()
                End If
                cn.Close()
                'INSERT QUERY IF RECORD IS NOT EXIST

                CmdCommit.CommandText = "insert into TrnScrapReturn(EntNo,Series,ScrapReturnNo,ScrapReturnDt,EQPNo,EQPCode,KG,ReceivedBy,EntryBy,CdUser,Host,IsEditDel,Data,Branchno) values(@EntNo,@Series,@ScrapReturnNo,@ScrapReturnDt,@EQPNo,@EQPCode,@KG,@ReceivedBy,@EntryBy,@CdUser,@Host,'C','SRM',@Branchno)"
                ' CmdCommit is reused across saves, so earlier parameters must be cleared.
                ' IsEditDel 'C' and Data 'SRM' are fixed in the statement itself.
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                CmdCommit.Parameters.AddWithValue("@Series", Gridtxtscrapseries.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@ScrapReturnNo", txtscrapno.Text)
                ' An unfilled mask, which trims to '/  /', is stored as NULL. Otherwise the date
                ' is sent as day/month-name/year text for the server to convert.
                CmdCommit.Parameters.AddWithValue("@ScrapReturnDt", IIf(mtbscrapretdate.Text.Trim.Equals("/  /"), DBNull.Value, VB6.Format(mtbscrapretdate.Text, "dd/MMM/yyyy")))
                CmdCommit.Parameters.AddWithValue("@EQPNo", GridtxtEQPNo.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@EQPCode", eqpcode1.ToString)
                CmdCommit.Parameters.AddWithValue("@KG", txtkg.Text)
                CmdCommit.Parameters.AddWithValue("@ReceivedBy", recvby1.ToString)
                CmdCommit.Parameters.AddWithValue("@EntryBy", entby1.ToString)
                CmdCommit.Parameters.AddWithValue("@CdUser", UserCode.ToString)
                CmdCommit.Parameters.AddWithValue("@Host", host1.ToString)
                CmdCommit.Parameters.AddWithValue("@Branchno", branchno.ToString)
                CmdCommit.Connection = ConCommit
                mode1 = CmdCommit.ExecuteNonQuery
            End If
            Trans.Commit()

        Catch ex As Exception

            'attempt to roll back the transaction
            Try
                ' A transaction's Connection becomes Nothing once it has committed or rolled back,
                ' so rollback is attempted only on one still pending.
                If Not (Trans.Connection Is Nothing) Then
                    Trans.Rollback()
                End If

            Catch ex2 As SqlException
                'Catch any errors in our rollback.  They may have more info.
                If Not (Trans.Connection Is Nothing) Then
                    MsgBox("An exception of type " & ex2.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                End If
            End Try

            MsgBox("Data Not Inserted " & Chr(13) & "An exception of type " & ex.GetType().ToString() & " was encountered while inserting the data.")
            Exit Sub
        Finally
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try

        'refresh the form for new entry if record is entered
        If mode1 > 0 Or mode2 > 0 Then
            ' Only a real insert clears the form for the next entry, through NewData, which also
            ' generates the following numbers.
            MsgBox("Record Is Successfully Inserted !!", MsgBoxStyle.OkOnly, MsgTitle)
            NewData()
            cn.Close()
        Else

            'exit if record is not entered
            Exit Sub
        End If

    End Sub

#End Region

#Region "Data Update"

    ''' <summary>
    ''' Edits by versioning. Inside one transaction, the row for oldcode is marked IsEditDel 'E'
    ''' with the editing user, time and host. A new live row with a fresh EntNo is then inserted,
    ''' carrying CdOldEnt = oldcode. An empty required field only moves focus, and the nested Else
    ''' chain then ends the method without saving. The receiver lookup here matches by name
    ''' regardless of Status.
    ''' </summary>
    Private Sub UpdateProc()
        Dim upd As String
        ' upd holds the server time as text for UserDt. In this VB6 format, 'mmm' is the month
        ' name and the 'mm' after 'hh' is minutes.
        upd = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")
        Dim add1 As String
        add1 = VB6.Format(mtbscrapretdate.Text, "dd/MMM/yyyy")
        Dim mode1, mode2 As Integer

        Dim entby1, recvby1, eqpcode1 As Integer
        Dim data3() As String
        
        'eqp
        If GridtxtEQPNo.TextBox1.Text = "" Then
            GridtxtEQPNo.TextBox1.Focus()
        Else
            data3 = GridtxtEQPNo.TextBox1.Text.Split("-"c)

            sql = "SELECT MstItm.ItemNmE, TrnEQP.EQPNm FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.Series = @Series AND TrnEQP.DocNo = @DocNo"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@Series", data3(0))
            cmd.Parameters.AddWithValue("@DocNo", data3(1))
            dr = cmd.ExecuteReader
            If dr.Read Then
                eqpcode1 = dr.GetString(1)
            Else
                MsgBox("Please Check The EQP No", MsgBoxStyle.Information, MsgTitle)
                GridtxtEQPNo.TextBox1.Focus()
                Exit Sub
            End If

            'receiver by
            If GridtxtReceivedBy.TextBox1.Text = "" Then
                GridtxtReceivedBy.TextBox1.Focus()
            Else

                sql = "SELECT empid FROM MstEmp WHERE empnm = @empnm"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@empnm", GridtxtReceivedBy.TextBox1.Text)
                dr = cmd.ExecuteReader
                If dr.Read Then
                    recvby1 = dr.GetInt64(0)
                Else
                    MsgBox("Please Check The Receiver By", MsgBoxStyle.Information, MsgTitle)
                    GridtxtReceivedBy.TextBox1.Focus()
                    Exit Sub
                End If

                'entry by
                If GridtxtEntryBy.TextBox1.Text = "" Then
                    GridtxtEntryBy.TextBox1.Focus()
                Else

                    sql = "SELECT empid FROM MstEmp WHERE status = 'Y' and empnm = @empnm"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@empnm", GridtxtEntryBy.TextBox1.Text)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        entby1 = dr.GetInt64(0)
                    Else
                        MsgBox("Please Check The Entry By", MsgBoxStyle.Information, MsgTitle)
                        GridtxtEntryBy.TextBox1.Focus()
                        Exit Sub
                    End If

                    If MsgBox("Are U Sure Want To Update", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        'local transaction for record updation
                        Try
                            'open connection with transaction
                            If ConCommit.State = ConnectionState.Closed Then
                                ConCommit.Open()
                            End If
                            ' The transaction starts only after confirmation, so a validation
                            ' failure above never opens it.
                            Trans = ConCommit.BeginTransaction()
                            CmdCommit.Transaction = Trans

                            CmdCommit.CommandText = "Update TrnScrapReturn set IsEditDel='E' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where EntNo=@EntNo"
                            CmdCommit.Parameters.Clear()
                            CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                            CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
                            CmdCommit.Parameters.AddWithValue("@EntNo", oldcode)
                            CmdCommit.Connection = ConCommit
                            mode2 = CmdCommit.ExecuteNonQuery
                            ' If no row was marked, the method exits here: Finally disposes the
                            ' uncommitted transaction, rolling it back, and no replacement is
                            ' inserted.
                            If mode2 > 0 Then
                            Else
                                MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
                                Exit Sub
                            End If

                            'ELSE PROCEDURE FOR INSERTION
                            codegenerate()
                            'If record exists the generate new code 
                            cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted Select EntNo from TrnScrapReturn where EntNo=@EntNo", cn)
                            ' codegenerate runs while the 'E' mark is still uncommitted, which is
                            ' why both it and this existence check read uncommitted data.
                            cmd.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                            cn.Close()
                            cn.Open()
                            dr = cmd.ExecuteReader
                            If dr.Read Then
                                cn.Close()
                                codegenerate()
                            End If
                            cn.Close()
                            'INSERT QUERY IF RECORD IS NOT EXIST
                            CmdCommit.CommandText = "insert into TrnScrapReturn(EntNo,Series,ScrapReturnNo,ScrapReturnDt,EQPNo,EQPCode,KG,ReceivedBy,EntryBy,CdUser,UserDt,Host,IsEditDel,CdOldEnt,Data,Branchno) values(@EntNo,@Series,@ScrapReturnNo,@ScrapReturnDt,@EQPNo,@EQPCode,@KG,@ReceivedBy,@EntryBy,@CdUser,@UserDt,@Host,'C',@CdOldEnt,'SRM',@Branchno)"
                            CmdCommit.Parameters.Clear()
                            CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                            CmdCommit.Parameters.AddWithValue("@Series", Gridtxtscrapseries.TextBox1.Text)
                            CmdCommit.Parameters.AddWithValue("@ScrapReturnNo", txtscrapno.Text)
                            CmdCommit.Parameters.AddWithValue("@ScrapReturnDt", IIf(mtbscrapretdate.Text.Trim.Equals("/  /"), DBNull.Value, VB6.Format(mtbscrapretdate.Text, "dd/MMM/yyyy")))
                            CmdCommit.Parameters.AddWithValue("@EQPNo", GridtxtEQPNo.TextBox1.Text)
                            CmdCommit.Parameters.AddWithValue("@EQPCode", eqpcode1.ToString)
                            CmdCommit.Parameters.AddWithValue("@KG", txtkg.Text)
                            CmdCommit.Parameters.AddWithValue("@ReceivedBy", recvby1.ToString)
                            CmdCommit.Parameters.AddWithValue("@EntryBy", entby1.ToString)
                            CmdCommit.Parameters.AddWithValue("@CdUser", UserCode.ToString)
                            CmdCommit.Parameters.AddWithValue("@UserDt", upd)
                            CmdCommit.Parameters.AddWithValue("@Host", host1.ToString)
                            ' CdOldEnt links the new version to the row it replaces, so an edited
                            ' record's history can be followed back through EntNo values.
                            CmdCommit.Parameters.AddWithValue("@CdOldEnt", oldcode.ToString)
                            CmdCommit.Parameters.AddWithValue("@Branchno", branchno.ToString)
                            CmdCommit.Connection = ConCommit
                            mode1 = CmdCommit.ExecuteNonQuery
                            Trans.Commit()

                        Catch ex As Exception
                            'attempt to roll back the transaction
                            Try
                                If Not (Trans.Connection Is Nothing) Then
                                    Trans.Rollback()
                                End If

                            Catch ex2 As SqlException
                                'Catch any errors in our rollback.  They may have more info.
                                If Not (Trans.Connection Is Nothing) Then
                                    MsgBox("An exception of type " & ex2.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                                End If
                            End Try

                            MsgBox("Data Not Updated " & Chr(13) & "An exception of type " & ex.GetType().ToString() & " was encountered while inserting the data.")
                            Exit Sub

                        Finally
                            CmdCommit.Dispose()

                            ConCommit.Close()

                            Trans.Dispose()
                        End Try
                        'refresh the form for new entry if record is updated else exit
                        If mode1 > 0 Or mode2 > 0 Then
                            ' mode2 is already positive whenever the insert was reached, so a
                            ' committed update always shows this success message.
                            MsgBox("Record Is Successfully Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
                            NewData()
                            cn.Close()
                        Else
                            'exit if the record is not updated
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If
    End Sub

#End Region

#Region "Fill SRM1 No In Search Combo"

    ''' <summary>
    ''' Adds each distinct live scrap return number of this branch to cmbsrmnosrch in ascending
    ''' order. Numbers from all series share this one list.
    ''' </summary>
    Private Sub fillSRMno()
        sql = "SELECT dISTINCT ScrapReturnNo FROM TrnScrapReturn where IsEditDel='C' And TrnScrapReturn.BranchNo=@BranchNo Order By ScrapReturnNo "
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@BranchNo", branchno.ToString)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        While dr.Read
            cmbsrmnosrch.Items.Add(dr.GetInt64(0))
        End While
    End Sub

    ''' <summary>
    ''' Fills the search date range. accountye is split on spaces, and its parts 0 and 5 serve as
    ''' the first and last dates of the account period. If the server date lies outside them, the
    ''' whole period is used; otherwise the range runs from day 1 of sermon/seryear up to the server
    ''' date.
    ''' </summary>
    Public Sub SetFromToDate()
        ' Here 'mm' stays the month because no 'hh' precedes it, so mydate is in day/month/year
        ' form.
        Dim mydate As String = VB6.Format(ServerDateTime, "dd/mm/yyyy")
        Dim idate() As String = accountye.Split(" "c)
        If CDate(mydate) < CDate(idate(0)) OrElse CDate(mydate) > CDate(idate(5)) Then
            dtpfrom.Text = idate(0)
            dtpto.Text = idate(5)
        Else
            dtpfrom.Text = "01/" & sermon & "/" & seryear
            dtpto.Text = mydate
        End If
    End Sub

#End Region

#Region "Find Function And Enable Disable"

    ''' <summary>
    ''' Builds the search query from the base filter (live SRM rows of this branch), adds each
    ''' optional criterion as a parameter, then hands the command to findrecords. Example: with the
    ''' date filter on, a receiver filled in and order by date descending, the query gains the
    ''' BETWEEN clause, the receiver name test and 'Order By TrnScrapReturn.ScrapReturnDt Desc'.
    ''' </summary>
    Private Sub btnfind1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnfind1.Click

        ' Dates go to the server as day/month-name/year text, and BETWEEN includes both end dates.
        Dim fd As String = VB6.Format(dtpfrom.Value, "dd/mmm/yyyy")
        Dim td As String = VB6.Format(dtpto.Value, "dd/mmm/yyyy")

        cmd = New SqlCommand()
        sql = "SELECT TrnScrapReturn.Series, TrnScrapReturn.ScrapReturnNo, TrnScrapReturn.ScrapReturnDt, " _
        & "TrnScrapReturn.EQPNo, TrnScrapReturn.KG, MstEmp.empnm AS recBy, MstEmp_1.empnm AS Entby, " _
        & "TrnScrapReturn.EntNo FROM TrnScrapReturn INNER JOIN MstEmp ON TrnScrapReturn.ReceivedBy = MstEmp.empid INNER JOIN " _
        & "MstEmp MstEmp_1 ON TrnScrapReturn.EntryBy = MstEmp_1.empid WHERE 1 = 1 AND TrnScrapReturn.IsEditDel = 'C' AND " _
        & "TrnScrapReturn.BranchNo = @BranchNo AND TrnScrapReturn.Data = 'SRM'"
        cmd.Parameters.AddWithValue("@BranchNo", branchno.ToString)

        If chksrmdate.Checked Then
            ' When both dates are blank the message appears, but the search still runs, without a
            ' date condition.
            If dtpfrom.Text = "" And dtpto.Text = "" Then
                MsgBox("First Insert The From & To Date !!! ")
            Else
                sql = sql & " And TrnScrapReturn.ScrapReturnDt BETWEEN @FromDt AND @ToDt"
                cmd.Parameters.AddWithValue("@FromDt", fd)
                cmd.Parameters.AddWithValue("@ToDt", td)
            End If
        End If

        ' Series and number are matched together, using the series box's text even when it is
        ' blank.
        If cmbsrmnosrch.Text <> "" Then
            sql = sql & " And TrnScrapReturn.Series = @Series and TrnScrapReturn.ScrapReturnNo=@ScrapReturnNo"
            cmd.Parameters.AddWithValue("@Series", Gridtxtseriessrch.TextBox1.Text)
            cmd.Parameters.AddWithValue("@ScrapReturnNo", cmbsrmnosrch.Text)
        End If

        ' Matches the receiver's name through the first MstEmp join; the entry employee's name
        ' comes from the MstEmp_1 alias.
        If Gridtxtrecbysrch.TextBox1.Text <> "" Then
            sql = sql & " And MstEmp.empnm = @RecBy"
            cmd.Parameters.AddWithValue("@RecBy", Gridtxtrecbysrch.TextBox1.Text)
        End If

        sql = sql & " Order By "

        If rbsrmno.Checked Then
            sql = sql & "TrnScrapReturn.ScrapReturnNo"
        ElseIf rbrec.Checked Then
            sql = sql & "MstEmp.empnm"
        ElseIf rbsrmdt.Checked Then
            sql = sql & "TrnScrapReturn.ScrapReturnDt"
        End If

        If rbdescending.Checked Then
            sql = sql & " Desc"
        End If

        cmd.CommandText = sql
        cmd.Connection = cn
        findrecords()

    End Sub
    ''' <summary>
    ''' Runs the prepared cmd and fills MSF1 from row 1. Rows grows before each fill, so the grid
    ''' ends with one row per record plus a trailing empty row. Columns: 1 is 'Series-Number', 2 the
    ''' date, 3 the equipment number, 4 KG, 5 the receiver, 6 the entry employee, and 7 the EntNo
    ''' that the grid handlers read back as the record key.
    ''' </summary>
    Sub findrecords()
        cn.Close()
        cn.Open()
        k = 1
        dr = cmd.ExecuteReader
        MSF1.Rows = 1
        MSF1.Rows = 2
        Dim str As String = ""
        While dr.Read
            Dim srmno1 As Integer
            MSF1.set_TextMatrix(k, 0, MSF1.Row)

            j = 1
            MSF1.Rows = MSF1.Rows + 1
            If (Convert.ToString(dr.GetValue(0)) <> " ") And dr.IsDBNull(0) = False Then
                str = dr.GetString(0)
            End If
            If (Convert.ToString(dr.GetValue(1)) <> " ") And dr.IsDBNull(1) = False Then
                srmno1 = dr.GetInt64(1)
            End If
            ' Example: series 'SR' and number 12 give 'SR-12'.
            str = str + "-" + srmno1.ToString
            MSF1.set_TextMatrix(k, j, str.ToString)

            j = 2
            If (Convert.ToString(dr.GetValue(2)) <> " ") And dr.IsDBNull(2) = False Then
                str = dr.GetDateTime(2).ToShortDateString()
                MSF1.set_TextMatrix(k, j, str.ToString)

            End If

            j = 3
            If (Convert.ToString(dr.GetValue(3)) <> " ") And dr.IsDBNull(3) = False Then
                str = dr.GetString(3)
                MSF1.set_TextMatrix(k, j, str.ToString)
            End If

            j = 4
            If (Convert.ToString(dr.GetValue(4)) <> " ") And dr.IsDBNull(4) = False Then
                srmno1 = (dr.GetDouble(4))
                MSF1.set_TextMatrix(k, j, srmno1.ToString)
            End If

            j = 5
            If (Convert.ToString(dr.GetValue(5)) <> " ") And dr.IsDBNull(5) = False Then
                str = dr.GetString(5)
                MSF1.set_TextMatrix(k, j, str.ToString)

            End If

            j = 6
            If (Convert.ToString(dr.GetValue(6)) <> " ") And dr.IsDBNull(6) = False Then
                str = dr.GetString(6)
                MSF1.set_TextMatrix(k, j, str.ToString)

            End If

            j = 7
            If (Convert.ToString(dr.GetValue(7)) <> " ") And dr.IsDBNull(7) = False Then
                ' EntNo is stored as text in column 7, and MSF1_DblClick passes it on to
                ' builddata.
                str = dr.GetInt64(7)
                MSF1.set_TextMatrix(k, j, str.ToString)

            End If
            k = k + 1

        End While

    End Sub
    ''' <summary>
    ''' Returns to the entry panel without changing the loaded data or the mode.
    ''' </summary>
    Private Sub btnclose1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnclose1.Click
        Panel1.Visible = True
        Panel2.Visible = False
        lbltitle.Visible = True
        lblmode.Visible = True
        lblsearch.Visible = False

    End Sub
    ''' <summary>
    ''' Checking enables the series and number filters; unchecking disables them.
    ''' </summary>
    Private Sub chksrmno_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chksrmno.Click
        If chksrmno.Checked = True Then
            Gridtxtseriessrch.Enabled = True
            cmbsrmnosrch.Enabled = True
            Gridtxtseriessrch.Focus()
        Else
            Gridtxtseriessrch.Enabled = False
            cmbsrmnosrch.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Unchecking clears the receiver text, because btnfind1_Click applies that filter whenever the
    ''' text is non-empty, whatever the checkbox state.
    ''' </summary>
    Private Sub chkReceiver_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkReceiver.Click
        If chkReceiver.Checked = True Then
            Gridtxtrecbysrch.Enabled = True
            Gridtxtrecbysrch.Focus()
        Else
            Gridtxtrecbysrch.TextBox1.Text = ""
            Gridtxtrecbysrch.gridvis()
            Gridtxtrecbysrch.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' btnfind1_Click reads this box's Checked state directly, so only the enabled state of the
    ''' date controls is toggled here.
    ''' </summary>
    Private Sub chksrmdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chksrmdate.Click
        If chksrmdate.Checked = True Then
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

#End Region

#Region "Gridtext Key Press Codeing"

    ''' <summary>
    ''' Spaces are removed as in the entry series box, and Enter moves on to the number list.
    ''' </summary>
    Private Sub Gridtxtseriessrch_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtseriessrch.TKeyPress
        If Asc(e.KeyChar) = 32 Then
            SendKeys.Send("{backspace}")
        End If
        If Asc(e.KeyChar) = 13 Then
            cmbsrmnosrch.Focus()
        End If

    End Sub

    Private Sub cmbsrmnosrch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbsrmnosrch.KeyPress
        If (Asc(e.KeyChar) = 13) Then
            chkReceiver.Focus()
        End If
    End Sub
    Private Sub Gridtxtrecbysrch_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtrecbysrch.TKeyPress
        If (Asc(e.KeyChar) = 13) Then
            chksrmdate.Focus()
        End If
    End Sub

#End Region

#Region "DB Click Events"

    ''' <summary>
    ''' oldcode is set even from an empty cell, but builddata runs only when column 7 holds an
    ''' EntNo, so double-clicking the trailing blank row does nothing.
    ''' </summary>
    Private Sub MSF1_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF1.DblClick
        oldcode = MSF1.get_TextMatrix(MSF1.Row, 7)
        If (MSF1.get_TextMatrix(MSF1.Row, 7) <> "") Then
            Call builddata(MSF1.get_TextMatrix(MSF1.Row, 7))
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter on a grid row does the same as a double-click.
    ''' </summary>
    Private Sub MSF1_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF1.KeyPressEvent
        If e.keyAscii = 13 Then
            oldcode = MSF1.get_TextMatrix(MSF1.Row, 7)
            If (MSF1.get_TextMatrix(MSF1.Row, 7) <> "") Then
                Call builddata(MSF1.get_TextMatrix(MSF1.Row, 7))
            Else
                Exit Sub
            End If
        End If
    End Sub

#End Region

#Region "Build Data"

    ''' <summary>
    ''' Loads one record by EntNo into the entry panel in EDIT MODE. Series, number and date are
    ''' locked, so only the equipment, KG and employees can change. The EntNo text from the grid is
    ''' converted to Integer on the call.
    ''' </summary>
    Private Sub builddata(ByVal entno1 As Integer)
        Panel2.Visible = False
        lbltitle.Visible = True
        lblmode.Visible = True
        lblsearch.Visible = False
        lblmode.Text = "EDIT MODE"

        If lblmode.Text = "EDIT MODE" Then
            Gridtxtscrapseries.Enabled = False
            txtscrapno.Enabled = False
            mtbscrapretdate.Enabled = False

        End If
        Panel1.Visible = True

        ' Inner joins to MstItm on the stored EQPCode and to both employee aliases mean that a row
        ' whose code or employee is missing from those tables returns nothing, which gives the
        ' 'Record Not Fetch' message.
        sql = "SELECT TrnScrapReturn.EntNo, TrnScrapReturn.ScrapReturnDt, TrnScrapReturn.Series, " _
        & "TrnScrapReturn.ScrapReturnNo, TrnScrapReturn.EQPNo, " _
        & " MstItm.ItemNmE, TrnScrapReturn.KG, MstEmp.empnm AS RecBy, " _
        & "MstEmp_1.empnm AS EntBy FROM TrnScrapReturn INNER JOIN MstItm ON " _
        & "TrnScrapReturn.EQPCode = MstItm.CdItem INNER JOIN MstEmp ON TrnScrapReturn.ReceivedBy = MstEmp.empid INNER JOIN " _
        & "MstEmp MstEmp_1 ON TrnScrapReturn.EntryBy = MstEmp_1.empid WHERE TrnScrapReturn.EntNo = @EntNo"

        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", entno1.ToString)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If (Convert.ToString(dr.GetValue(0)) <> " ") And dr.IsDBNull(0) = False Then
                txtcodeno.Text = dr.GetInt64(0)
            End If

            If (Convert.ToString(dr.GetValue(1)) <> " ") And dr.IsDBNull(1) = False Then
                mtbscrapretdate.Text = dr.GetDateTime(1).Date
            End If

            If (Convert.ToString(dr.GetValue(2)) <> " ") And dr.IsDBNull(2) = False Then
                Gridtxtscrapseries.TextBox1.Text = dr.GetString(2)
                Gridtxtscrapseries.gridvis()
            End If

            If (Convert.ToString(dr.GetValue(3)) <> " ") And dr.IsDBNull(3) = False Then
                txtscrapno.Text = dr.GetInt64(3)
            End If

            If (Convert.ToString(dr.GetValue(4)) <> " ") And dr.IsDBNull(4) = False Then
                GridtxtEQPNo.TextBox1.Text = dr.GetString(4)
                GridtxtEQPNo.gridvis()
            End If

            If (Convert.ToString(dr.GetValue(5)) <> " ") And dr.IsDBNull(5) = False Then
                GridtxtEQPName.TextBox1.Text = dr.GetString(5)
                GridtxtEQPName.gridvis()
            End If

            If (Convert.ToString(dr.GetValue(6)) <> " ") And dr.IsDBNull(6) = False Then
                txtkg.Text = dr.GetDouble(6)
            End If

            If (Convert.ToString(dr.GetValue(7)) <> " ") And dr.IsDBNull(7) = False Then
                GridtxtReceivedBy.TextBox1.Text = dr.GetString(7)
                GridtxtReceivedBy.gridvis()
            End If

            If (Convert.ToString(dr.GetValue(8)) <> " ") And dr.IsDBNull(8) = False Then
                GridtxtEntryBy.TextBox1.Text = dr.GetString(8)
                GridtxtEntryBy.gridvis()
            End If

            My.Forms.Frm_InProcessEquipment.fillitemlist1(GridtxtEQPNo.TextBox1.Text, Me.Name)

            ' Unlike GridtxtEQPNo_TKeyPress, this sums every KG row of the table without the
            ' per-group rules, giving text such as '    20.000'.
            sql = "Select Str(Round(Sum(InProcessQty),3),10,3) from tempdb.dbo.Rpt_InProcess_EQP Where Upper(Unit)='KG'"
            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            ' The record's own KG is added back so that saving it again fits within the limit.
            ' Example: a summed 20.000 and a KG of 5 give 25; entering 25 passes, while 26 is
            ' rejected.
            txtInProcessQty.Text = Val(txtkg.Text) + Val(cmd.ExecuteScalar)
        Else
            MsgBox("Record Not Fetch !!", MsgBoxStyle.OkOnly, MsgTitle)
        End If
    End Sub

#End Region

End Class
End Namespace
