' Handles keyboard-driven entry of a gate pass return header. Pressing Enter in each field
' validates or looks up data in SQL Server through the shared connection cn, command cmd and
' reader dr, then moves focus to the next field. The usual path runs from the type combo to the
' series, where the next number is fetched, then to the number. From there it goes to an issue
' series and number, to a clearance series and number, or straight to the date. For the second
' direction entry, the date step also fills the party name and calls ic() to load the pending
' items grid. The search buttons lay Panel2 over Panel1, and edit mode skips straight to the date.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_GetPassReturn
    Inherits System.Windows.Forms.Form

    Dim PndStatus = ""
    Dim ClrStus01 = ""

    ''' <summary>
    ''' Both are set by MSF_KeyPressEvent: v becomes the grid row being edited in column 2 or 4, and
    ''' g becomes 1.
    ''' </summary>
    Dim g As Integer = 0
    Dim v As Integer = 1

    Dim dset As New DataSet
    Dim dsetM As New DataSet
    Dim ds As New DataSet

    Dim dsCname As New DataSet
    Dim adp As New SqlDataAdapter
    Dim Pline As Integer = 0

    ''' <summary>
    ''' Shows the search panel pinned at the top-left position -1,-1 rather than over Panel1.
    ''' </summary>
    Private Sub btnsearch_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        Panel2.Visible = True
        Panel2.Top = -1
        Panel2.Left = -1

    End Sub

    Private Sub btnclose_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)

        Panel1.Visible = True
        Panel2.Visible = False
    End Sub


    Private Sub btnexit_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' A zero width hides a column without removing it, so values written there stay in the grid
    ''' but can't be seen; for example, ic() puts the ledger name in column 2.
    ''' </summary>
    Private Sub flx_Gr()

        MSF.ColWidth(2) = 0
        MSF.ColWidth(1) = 0
        MSF.ColWidth(3) = 0
        MSF.ColWidth(5) = 0
        MSF.ColWidth(7) = 0
        MSF.ColWidth(9) = 0
        MSF.ColWidth(11) = 0

    End Sub

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent so that every designer control already exists when the
        ' form is handed to frmset.
        frmset(Me)
        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Each panel's Paint handler passes its own panel to GropboxRePaint, so that drawing is redone
    ''' whenever the panel repaints.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub
    Private Sub Panel7_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel7.Paint
        GropboxRePaint(Panel7)
    End Sub

    ''' <summary>
    ''' Leaving search undoes btnsearch1_Click's changes to the party-name control: it is disabled
    ''' and sent back again, but kept visible.
    ''' </summary>
    Private Sub btnclose1_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles btnclose1.Click
        Panel2.Visible = False
        lbltitle.Text = "GatePass Return "
        gridtxtpartyname.TextBox1.Enabled = False
        gridtxtpartyname.Enabled = False
        gridtxtpartyname.SendToBack()

        gridtxtpartyname.Visible = True
        gridtxtpartyname.TextBox1.Visible = True
    End Sub

    Private Sub btnsearch1_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles btnsearch1.Click

        ' Places the search panel exactly on top of the entry panel before showing it.
        Panel2.Top = Panel1.Top
        Panel2.Left = Panel1.Left
        Panel1.Visible = True
        chksaveprint.Visible = True
        lbltitle.Text = "GatePass Return Search"
        Panel2.Show()
        SetFromToDate()

        gridtxtpartyname.TextBox1.Enabled = True
        gridtxtpartyname.Enabled = True
        gridtxtpartyname.BringToFront()
        gridtxtpartyname.Visible = False
        gridtxtpartyname.TextBox1.Visible = False


        ' Each IIf yields True only when the matching right is set, so the buttons simply mirror
        ' URights.Edit and URights.Del.
        btnsave1.Enabled = IIf(URights.Edit = False, False, True)
        btndelete1.Enabled = IIf(URights.Del = False, False, True)

        ' The search runs only after the panel, date range, party control and button rights have
        ' been set up.
        searching()
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, _
                             ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    ''' <summary>
    ''' There is no Enter test, so any key on this combo moves focus. Edit mode jumps to the date;
    ''' otherwise the second list entry goes to the series and any other choice sends the user back
    ''' to the gate pass type. The issue number is cleared on every key, so an old value doesn't
    ''' carry into a new entry.
    ''' </summary>
    Private Sub cmbdirectic_KeyPress(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbdirectic.KeyPress
        If (lblmode.Text = "EDIT MODE") Then
            LBMessage.Text = "Enter The Date"
            msktextbox.Focus()
        Else


            If cmbdirectic.Text = cmbdirectic.Items(1) Then

                gridtxtseries.TextBox1.Focus()
            Else
                LBMessage.Text = "Select The Type"
                cmbgatepass.Focus()
            End If
        End If
        Gridtxtissno.TextBox1.Text = ""
    End Sub

    Private Sub cmbgatepass_KeyPress(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbgatepass.KeyPress
        ' Character code 13 is Enter, which is the only key handled here.
        If Asc(e.KeyChar) = 13 Then
            If lblmode.Text = "EDIT MODE" Then
                LBMessage.Text = "Enter The Date"
                msktextbox.Focus()
            Else
                LBMessage.Text = "Enter The Series"
                ' When the number already reads "1", focus goes to it instead of the series.
                If txtgetpassno.Text = "1" Then
                    txtgetpassno.Focus()
                Else
                    gridtxtseries.TextBox1.Focus()
                End If

            End If
        End If


    End Sub

    Private Sub gridtxtseries_TGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridtxtseries.TGotFocus

        ' For non-admin users the type combo locks as soon as the series gets focus, so the type
        ' can't change after the next number is worked out from it.
        If ADminlog = False Then
            cmbgatepass.Enabled = False
        End If

    End Sub


    Private Sub gridtxtseries_TKeyPress(ByVal sender As Object, _
                                        ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtseries.TKeyPress
        ' A typed space (32) is undone by queueing a Backspace with SendKeys, which is processed
        ' after the space is inserted, so a series can't hold spaces.
        If Asc(e.KeyChar) = 32 Then _
             SendKeys.Send("{backspace}")
        If Asc(e.KeyChar) = 13 Then
            Dim tp As String = ""
            ' The type text maps to the stored codes R and N; any other text leaves tp empty, and
            ' the query then matches gptyp = ''.
            If cmbgatepass.Text = "Returnable" Then
                tp = "R"
            ElseIf cmbgatepass.Text = "Non Returnable" Then
                tp = "N"
            End If
            Dim a As Integer
            ' MAX without GROUP BY always returns exactly one row, which is NULL when no gate pass
            ' exists yet for this type, series and branch.
            cmd = New SqlClient.SqlCommand("select max(GPNo) from TrnGPR where gptyp=@gptyp" & _
            " and series=@series and trngpr.branchno=@branchno", cn)
            cmd.Parameters.AddWithValue("@gptyp", tp.ToString)
            cmd.Parameters.AddWithValue("@series", gridtxtseries.TextBox1.Text)
            cmd.Parameters.AddWithValue("@branchno", branchno & "")
            ' cn is shared by every handler; closing it first keeps Open from throwing when an
            ' earlier handler left it open.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read() Then
                ' Convert.ToString turns DBNull into "", so the first test passes for NULL and
                ' IsDBNull decides the case. For example, a max of 57 gives 58, and NULL gives
                ' "1". GetInt64 requires GPNo to be read as a bigint.
                If Convert.ToString(dr.GetValue(0)) <> " " And Not (dr.IsDBNull(0)) Then
                    a = dr.GetInt64(0) + 1
                    txtgetpassno.Text = Convert.ToString(a)
                Else
                    txtgetpassno.Text = "1"
                End If
            End If
            cn.Close()
            LBMessage.Text = "Enter The GatePass No."
            txtgetpassno.Focus()
        End If
    End Sub

    Private Sub txtgetpassno_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtgetpassno.GotFocus
        ' Non-admin users can neither change the series nor edit the generated number.
        If ADminlog = False Then
            gridtxtseries.TextBox1.Enabled = False
            txtgetpassno.ReadOnly = True
        End If
    End Sub

    Private Sub txtgetpassno_KeyPress(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtgetpassno.KeyPress
        ' The key is passed through onlynum and written back, so Enter must come through that
        ' filter unchanged for the routing below to fire.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Date"

            ' Returnable with ISSUE goes to the issue series, and any other Returnable direction
            ' goes to the date. Non Returnable goes to the date for DIRECT, to the issue series
            ' for ISSUE, and otherwise to the clearance series. Any other type only updates the
            ' message.
            If cmbgatepass.Text = "Returnable" Then

                If cmbdirectic.Text.ToUpper = "ISSUE" Then
                    Gridtxtissseries.Focus()
                Else
                    msktextbox.Focus()
                End If


            ElseIf cmbgatepass.Text = "Non Returnable" Then

                If cmbdirectic.Text.ToUpper = "DIRECT" Then
                    msktextbox.Focus()
                ElseIf cmbdirectic.Text.ToUpper = "ISSUE" Then
                    Gridtxtissseries.Focus()
                Else
                    gridtxtclearanceseries.Focus()
                End If

            End If

        End If
    End Sub

    Private Sub msktextbox_KeyPress(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles msktextbox.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' An unfilled or impossible masked date fails IsDate and keeps focus on the date box.
            If Not (IsDate(msktextbox.Text.Trim)) Then
                MsgBox("Please Enter The Valid Date")
                msktextbox.Focus()
                Exit Sub
            End If
            If msktextbox.Text.Trim <> "/  /" Then
                ' Splitting on "/" expects the year in the third part. The comparison is between
                ' strings, which orders four-digit years like numbers: "1945" is rejected and
                ' "1946" passes.
                Dim ig() As String = msktextbox.Text.Split("/"c)
                If ig(2) <= "1945" Then
                    MsgBox("Enter the Year After 1945", , MsgTitle)
                    msktextbox.Focus()
                    Exit Sub
                End If
            End If

            ' The second direction entry needs both the clearance number and the clearance series
            ' before the date can be accepted.
            If cmbdirectic.Text = cmbdirectic.Items(1) Then
                If gridtxtclearanceno.TextBox1.Text = "" Then
                    MsgBox("Please Enter Clerance Number", MsgBoxStyle.Information, MsgTitle)
                    gridtxtclearanceno.TextBox1.Focus()
                    Exit Sub
                End If
            End If

            If cmbdirectic.Text = cmbdirectic.Items(1) Then
                If gridtxtclearanceseries.TextBox1.Text = "" Then
                    MsgBox("Please Enter Clerance Series", MsgBoxStyle.Information, MsgTitle)
                    gridtxtclearanceseries.TextBox1.Focus()
                    Exit Sub
                End If
            End If


            ' The date is copied into DateTimePicker1 before GatePass_date_check runs, and that
            ' check sets datestate. A value of 2 or of 0 or below accepts the date; any other
            ' value rejects it and quotes lastdate.
            DateTimePicker1.Text = msktextbox.Text
            LBMessage.Text = "Enter The Party Name"
            GatePass_date_check()
            If datestate = 2 Then
                gridtxtpartyname.Focus()
                If cmbdirectic.Text = cmbdirectic.Items(0) Then

                End If
            ElseIf datestate <= 0 Then
                gridtxtpartyname.Focus()
                ' For the second direction entry, the supplier of the confirmed ('C') inspection
                ' is looked up through its MIN record and ledger. A match fills and locks the
                ' party name and loads the items through ic(); no match leaves the party name
                ' editable.
                If cmbdirectic.Text = cmbdirectic.Items(1) Then

                    sql = "Select MstLedger.LedNmE FROM TrnInspection INNER JOIN TrnMIN ON TrnInspection.MinEntNo = " & _
                    "TrnMIN.EntNo INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed WHERE TrnInspection.IsEditDel='C' And" & _
                    " TrnInspection.CdICNo =  @icno and TrnInspection.ICSeries =" & _
                    " @icseries"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@icno", gridtxtclearanceno.TextBox1.Text)
                    cmd.Parameters.AddWithValue("@icseries", gridtxtclearanceseries.TextBox1.Text)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        gridtxtpartyname.TextBox1.Text = dr.GetString(0)
                        gridtxtpartyname.TextBox1.Enabled = False
                        gridtxtpartyname.Enabled = False
                        gridtxtpartyname.SendToBack()
                        ic()
                    End If
                End If
            ElseIf datestate < 0 Then
                gridtxtpartyname.Focus()
                If cmbdirectic.Text = cmbdirectic.Items(1) Then

                    sql = "Select MstLedger.LedNmE FROM TrnInspection INNER JOIN TrnMIN ON TrnInspection.MinEntNo = " & _
                    "TrnMIN.EntNo INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed WHERE TrnInspection.IsEditDel='C' And" & _
                    " TrnInspection.CdICNo =  @icno and TrnInspection.ICSeries =" & _
                    " @icseries"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@icno", gridtxtclearanceno.TextBox1.Text)
                    cmd.Parameters.AddWithValue("@icseries", gridtxtclearanceseries.TextBox1.Text)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        gridtxtpartyname.TextBox1.Text = dr.GetString(0)
                        gridtxtpartyname.TextBox1.Enabled = False
                        gridtxtpartyname.Enabled = False
                        gridtxtpartyname.SendToBack()
                        ic()
                    End If

                End If
            Else
                ' Reached for a datestate of 1 or above 2. Focus returns to the date, and the
                ' message quotes the previous gate pass date held in lastdate.
                msktextbox.Focus()
                MsgBox("Enter Date is Less Then '" & lastdate & "' Gate Pass Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the grid with every item of the chosen clearance that still has pending quantity, and
    ''' only acts for the second direction entry.
    ''' </summary>
    Private Sub ic()

        If cmbdirectic.Text = cmbdirectic.Items(1) Then
            Panel2.Visible = False
            ' The pending quantity is received minus approved, so 100 received with 80 approved
            ' shows 20; lines at zero or below are left out. Only confirmed ('C') inspection and
            ' MIN line rows count, and unit names come from MstGen rows named UNIT.
            sql = "SELECT     MstLedger.LedNmE, MstItm.CdItem, MstItm.ItemNmE, MstGen.Name, TrnMINL.RecdQty - TrnMINL.Approvedqty AS Qty " & _
            "FROM         MstItm INNER JOIN TrnMINL ON MstItm.CdItem = TrnMINL.CdItem INNER JOIN TrnInspection ON TrnMINL.EntNo = " & _
            "TrnInspection.MinEntNo INNER JOIN MstGen ON TrnMINL.CdPurUnit = MstGen.MstID INNER JOIN TrnMIN ON TrnMINL.EntNo = " & _
            "TrnMIN.EntNo INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed WHERE     (MstGen.MstName = 'UNIT') AND " & _
            "(TrnInspection.IsEditDel = 'C') AND (TrnMINL.RecdQty - TrnMINL.Approvedqty > 0) AND (TrnInspection.ICSeries = " & _
            "@icseries) AND (TrnInspection.CdICNo = @icno) " & _
            "AND (TrnMINL.IsEditDel = 'C') "
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@icseries", gridtxtclearanceseries.TextBox1.Text)
            cmd.Parameters.AddWithValue("@icno", gridtxtclearanceno.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            ' Setting Rows to 1 and then 2 drops every earlier data row and leaves a single blank
            ' row to fill.
            MSF.Rows = 1
            MSF.Rows = 2

            ' Each record fills the current row and then appends and selects a new row. Three
            ' records therefore give three filled rows followed by one empty row, with column 0
            ' holding the row index as the serial number.
            Do While dr.Read
                MSF.TextMatrix(MSF.Row, 0) = MSF.Row
                ' A NULL column leaves its cell blank. The item code is read with GetInt64 and the
                ' quantity with GetDouble, so those columns must come back as bigint and float.
                If Convert.ToString(dr.GetValue(0)) <> " " And Not (dr.IsDBNull(0)) Then
                    MSF.TextMatrix(MSF.Row, 2) = dr.GetString(0)
                End If
                If Convert.ToString(dr.GetValue(1)) <> " " And Not (dr.IsDBNull(1)) Then
                    MSF.TextMatrix(MSF.Row, 4) = dr.GetInt64(1)
                End If
                If Convert.ToString(dr.GetValue(2)) <> " " And Not (dr.IsDBNull(2)) Then
                    MSF.TextMatrix(MSF.Row, 6) = dr.GetString(2)
                End If
                If Convert.ToString(dr.GetValue(3)) <> " " And Not (dr.IsDBNull(3)) Then
                    MSF.TextMatrix(MSF.Row, 8) = dr.GetString(3)
                End If
                If Convert.ToString(dr.GetValue(4)) <> " " And Not (dr.IsDBNull(4)) Then
                    MSF.TextMatrix(MSF.Row, 10) = dr.GetDouble(4)
                End If

                MSF.Rows += 1
                MSF.Row += 1

            Loop
            cn.Close()
            ' After loading, focus moves to the vehicle number, skipping the party name that was
            ' just filled.
            txtvehicleno.Focus()
        End If


    End Sub

    ''' <summary>
    ''' A space is removed here just as in the series field; Enter moves on to the clearance number.
    ''' </summary>
    Private Sub gridtxtclearanceseries_TKeyPress(ByVal sender As Object, _
                                                 ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtclearanceseries.TKeyPress
        If Asc(e.KeyChar) = 32 Then
            SendKeys.Send("{backspace}")
        End If
        If Asc(e.KeyChar) = 13 Then _
            gridtxtclearanceno.TextBox1.Focus()
    End Sub

    Private Sub gridtxtclearanceno_TKeyPress(ByVal sender As Object, _
                                             ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtclearanceno.TKeyPress
        ' Enter in the clearance number goes to the date, where the clearance is checked and its
        ' items are loaded.
        If Asc(e.KeyChar) = 13 Then _
            msktextbox.Focus()
    End Sub

    ''' <summary>
    ''' A space is removed here too; Enter moves on to the issue number.
    ''' </summary>
    Private Sub Gridtxtissseries_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtissseries.TKeyPress
        If Asc(e.KeyChar) = 32 Then
            SendKeys.Send("{backspace}")
        End If
        If Asc(e.KeyChar) = 13 Then _
            Gridtxtissno.TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Enter runs two checks in turn: the issue must exist, and no gate pass may already use it.
    ''' Only then does focus move to the date.
    ''' </summary>
    Private Sub Gridtxtissno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtissno.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            ' The issue must be a confirmed ('C') issue of type GTPS with this series and number
            ' in the current branch. Otherwise the number is cleared and focus returns to it.
            sql = "SELECT DISTINCT CdIssueNo FROM TrnIssue WHERE series=@series AND CdIssueNo=@issno AND Branchno = @branchno AND IsEditDel = 'C' And IssueTyp='GTPS' ORDER BY CdIssueNo"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@series", Gridtxtissseries.TextBox1.Text)
            cmd.Parameters.AddWithValue("@issno", Gridtxtissno.TextBox1.Text)
            cmd.Parameters.AddWithValue("@branchno", branchno & "")
            dr = cmd.ExecuteReader
            If Not dr.Read Then
                MsgBox("This issue No Is Not Issue Agains GatePass, So You can't Made Gate Pass.", MsgBoxStyle.Information, MsgTitle)
                Gridtxtissno.TextBox1.Text = ""
                Gridtxtissno.TextBox1.Focus()
                Exit Sub
            End If
            cn.Close()
            ' Any confirmed gate pass row in this branch that already names this issue series and
            ' number blocks a second one, so each issue gets at most one gate pass.
            sql = "SELECT ISSSeries, ISSNo FROM TrnGPR WHERE ISSSeries = @series AND ISSNo = @issno AND IsEditDel = 'C' AND Branchno = @branchno"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@series", Gridtxtissseries.TextBox1.Text)
            cmd.Parameters.AddWithValue("@issno", Gridtxtissno.TextBox1.Text)
            cmd.Parameters.AddWithValue("@branchno", branchno.ToString)
            dr = cmd.ExecuteReader
            If dr.Read Then
                MsgBox("AlReady Gatepass Is Made This Issue No, So You Can't Made GatePass For This Issue No ", MsgBoxStyle.Information, MsgTitle)
                Gridtxtissno.TextBox1.Focus()
                cn.Close()
                Exit Sub
            End If
            msktextbox.Focus()
        End If
    End Sub


    Private Sub MSF_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.ClickEvent
        ' A click on column 10 (quantity) opens the cell editor. Columns 4, 6 and 8 hide
        ' MSFtextbox so the item fields can't be typed over; other columns do nothing.
        If MSF.Col = 10 Then

            SetGTextBox()

        ElseIf MSF.Col = 4 Or MSF.Col = 6 Or MSF.Col = 8 Then
            MSFtextbox.Visible = False
        End If
    End Sub

    Private Sub MSF_KeyPressEvent(ByVal sender As Object, _
                                  ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) _
                                  Handles MSF.KeyPressEvent
        Dim i As Integer
        If e.keyAscii = 13 Then
            ' Enter in the grid does nothing when the direction is ISSUE.
            If cmbdirectic.Text.ToUpper = "ISSUE" Then
            Else
                ' Taken together, the two loops leave v equal to the current row and g at 1 when
                ' the cell is in column 2 or 4 and the row lies between 1 and Rows. The inner If
                ' always replaces the i + 1 value with i.
                For i = 1 To MSF.Rows
                    If MSF.Row = i And MSF.Col = 2 Then
                        v = i + 1 : g = 1
                        If MSF.Col = 2 Then
                            v = i : g = 1
                        End If
                    End If
                Next
                For i = 1 To MSF.Rows
                    If MSF.Row = i And MSF.Col = 4 Then
                        v = i + 1 : g = 1
                        If MSF.Col = 4 Then
                            v = i : g = 1
                        End If
                    End If
                Next
                ' Column 2 opens the code editor only when search by item code is chosen, column 4
                ' opens the name editor only when search by item name is chosen, and column 8
                ' opens SetTextBox1. Any other column hides all three editors.
                If MSF.Col = 2 Then
                    If rbitemcode.Checked = True Then
                        SetGTextBox()
                    End If
                ElseIf MSF.Col = 4 Then
                    If rbitemname.Checked = True Then
                        SetGTextBox1()
                    End If
                ElseIf MSF.Col = 8 Then
                    SetTextBox1()
                Else
                    gridtxtitemcode.Visible = False
                    gridtxtitemname.Visible = False
                    MSFtextbox.Visible = False
                End If
            End If
        End If
    End Sub

End Class
End Namespace
