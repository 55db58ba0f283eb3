' Keyboard, paint and reset handlers for the inward entry form's header. Pressing Enter in the
' header fields checks them and moves focus along. Enter on the date checks it and, in insert
' mode, fills CheckedListBox1 with the supplier's pending purchase orders or returnable gate
' passes. Enter on the gate entry date moves the cursor into the item grid, at a column picked by
' entry type and mode. The handlers share the form-level sql, cmd, dr, dt, cn and cn1 fields, and
' read datestate and lastdate after MIN_date_check. clearform puts every field and grid back to a
' blank insert state, and the New button calls it.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_MIN
    Inherits System.Windows.Forms.Form

    Private Sub mtbmindate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbmindate.KeyPress
        ' Only Enter (character code 13, equal to Keys.Enter) is acted on; every other key falls
        ' through to the masked box unchanged.
        If Asc(e.KeyChar) = Keys.Enter Then
            ''''''''''''MIN No'''''''''''''''''''
            txtgateentryno.Text = "" + gridtxtseries.TextBox1.Text + " - " + txtminno.Text + ""
            mtbgateentrydate.Text = mtbmindate.Text
            ''''''''''''MIN No'''''''''''''''''''
            If mtbmindate.Text.Trim = "/  /" Then
                mtbmindate.Text = Format(ServerDateTime, "dd/MM/yyyy")
            Else

                ' A date that cannot be read and years before 1940 are rejected, and the cursor
                ' stays on the date.
                If Not IsDate(mtbmindate.Text) Then
                    MsgBox("Enter a Valid Date !!", MsgBoxStyle.OkOnly, MsgTitle)
                    mtbmindate.Focus()
                    Exit Sub
                End If
                If Year(CDate(mtbmindate.Text)) < 1940 Then
                    MsgBox("Year Must Be Greater than 1940 !!", MsgBoxStyle.OkOnly, MsgTitle)
                    mtbmindate.Focus()
                    Exit Sub
                End If

                ' The result is read from datestate: 2 does nothing more, 0 or a negative value
                ' may move focus on, and any other value (for example 1) reports lastdate and
                ' stops before any list is loaded.
                MIN_date_check()


                If datestate = 2 Then

                Else
                    If datestate = 0 Then
                        If cmbtype.Text = "Purchase Order" Then
                        ElseIf cmbtype.Text = "Direct" Or cmbtype.Text = "Direct Stock" Then
                            txttransname.Focus()
                        ElseIf cmbtype.Text = "Gate Pass" Then
                            txttransname.Focus()
                        End If
                    ElseIf datestate < 0 Then
                        If cmbtype.Text = "Purchase Order" Then
                        ElseIf cmbtype.Text = "Direct" Or cmbtype.Text = "Direct Stock" Then
                            txttransname.Focus()
                        ElseIf cmbtype.Text = "Gate Pass" Then

                        End If
                    Else
                        mtbmindate.Focus()
                        MsgBox("Enter Date is Less Then '" & lastdate & "' MIN Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
                        Exit Sub
                    End If
                End If
            End If

            Dim a As New SqlClient.SqlCommand
            If lblmode.Text = "INSERT MODE" Then
                If cmbtype.Text = "Purchase Order" Then
                    'FillData
                    dt = VB6.Format(mtbmindate.Text, "dd/mmm/yyyy")
                    If dt.Trim = "/  /" Then
                        CheckedListBox1.Items.Clear()
                        MsgBox("You Have To Enter The Date for Inward Item", MsgBoxStyle.OkOnly, MsgTitle)
                        mtbmindate.Focus()
                        Exit Sub
                    End If
                    ' Distinct entry numbers of the supplier's purchase orders dated on or before
                    ' the date, in state 'C', for this branch, not status 'Y', not approval 'P',
                    ' with a line whose PendMIN1 is above zero. The supplier name is passed as a
                    ' parameter.
                    sql = "SELECT DISTINCT TrnPurchaseOrder.EntNo FROM dbo.TrnPurchaseOrder " _
                    & "INNER JOIN dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed " _
                    & "INNER JOIN dbo.TrnPOL ON dbo.TrnPurchaseOrder.EntNo = dbo.TrnPOL.EntNo " _
                    & "where TrnPurchaseOrder.PODate <= CONVERT(DateTime, '" + dt + "', 102) AND TrnPurchaseOrder.IsEditDel = 'C' AND " _
                    & "MstLedger.LedNmE = @Supplier and dbo.TrnPOL.PendMIN1 > '0' " _
                    & "And BranchNo='" & branchno.ToString & "' and TrnPurchaseOrder.Status <> 'Y' And ApproveStatus<>'P'"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@Supplier", Gridtxtsupplier.TextBox1.Text)
                    ' Closing and then opening gives an open connection whatever its prior state,
                    ' and ends any reader still open on cn.
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    ' The array starts with 101 slots and grows by 100 when full; with 150 rows it
                    ' is resized to 201 when i reaches 101. i ends at the last index, or stays -1
                    ' when there are no rows, and then the loop below runs zero times.
                    Dim s(100) As String
                    Dim i As Integer = -1
                    Dim j As Integer = 0
                    Dim pono As String = ""
                    While dr.Read
                        i = i + 1
                        If i > UBound(s) Then ReDim Preserve s(i + 100)
                        pono = dr(0)
                        s(i) = pono
                    End While
                    For j = 0 To i
                        ' The procedure runs on cn1 because dr is still open on cn. Each entry
                        ' number must convert to Int64, otherwise Convert.ToInt64 throws.
                        a = New SqlClient.SqlCommand("Update_PendingMIN2", cn1)
                        a.CommandType = CommandType.StoredProcedure
                        a.Parameters.AddWithValue("@PoEntno", Convert.ToInt64(s(j)))
                        cn1.Close()
                        cn1.Open()
                        Dim RecsAff As Integer = 0
                        RecsAff = Convert.ToInt32(a.ExecuteNonQuery)
                    Next j

                    ' Same filter as above, run again after all the procedure calls, so the
                    ' PendMIN1 test sees whatever they changed; this time it also returns series
                    ' and PO number for display.
                    sql = "SELECT DISTINCT dbo.TrnPurchaseOrder.Series, dbo.TrnPurchaseOrder.CdPoNo, TrnPurchaseOrder.EntNo " _
                    & "FROM dbo.TrnPurchaseOrder INNER JOIN dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed " _
                    & "INNER JOIN dbo.TrnPOL ON dbo.TrnPurchaseOrder.EntNo = dbo.TrnPOL.EntNo " _
                    & "where TrnPurchaseOrder.PODate <= CONVERT(DateTime, '" + dt + "', 102) " _
                    & "AND TrnPurchaseOrder.IsEditDel = 'C' AND MstLedger.LedNmE = @Supplier " _
                    & "and dbo.TrnPOL.PendMIN1 > '0' And BranchNo='" & branchno.ToString & "' and TrnPurchaseOrder.Status <> 'Y' And ApproveStatus<>'P'"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@Supplier", Gridtxtsupplier.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    CheckedListBox1.Items.Clear()
                    Dim k As Integer = 0
                    While (dr.Read = True)
                        ' Each item reads "series number", for example "PO 42". Column 0 must be a
                        ' string and column 1 a bigint, or the typed getters throw; the entry
                        ' number is fetched but not shown.
                        CheckedListBox1.Items.Add(dr.GetString(0).ToString + " " + dr.GetInt64(1).ToString)
                        CheckedListBox1.SetItemChecked(k, False)
                        k = k + 1
                    End While
                    cn.Close()
                    If k = 0 Then
                        CheckedListBox1.Items.Clear()
                        MsgBox("There Is Not PONo below On This Date !!", MsgBoxStyle.OkOnly, MsgTitle)
                        mtbmindate.Focus()
                        Exit Sub
                    Else
                        CheckedListBox1.Focus()
                        ' Index 0 is valid here because k > 0 means at least one item was added.
                        CheckedListBox1.SelectedIndex = 0
                    End If

                ElseIf cmbtype.Text = "Direct" Or cmbtype.Text = "Direct Stock" Then
                    txttransname.Focus()

                ElseIf cmbtype.Text = "Gate Pass" Then
                    CheckedListBox1.Items.Clear()
                    dt = VB6.Format(mtbmindate.Text, "dd/mmm/yyyy")

                    If dt.Trim = "/  /" Then
                        CheckedListBox1.Items.Clear()
                        MsgBox("You Have To Enter The Date for Inward Item", MsgBoxStyle.OkOnly, MsgTitle)
                        mtbmindate.Focus()
                        Exit Sub
                    End If
                    ' Returnable gate passes (type 'R') for this branch and supplier, dated on or
                    ' before the date, with a line still pending and returned quantity below
                    ' quantity. The supplier name is embedded with each quote doubled. GROUP BY
                    ' gives one row per pass labelled series-number; series "GP" and number 7 give
                    ' "GP-7".
                    sql = "SELECT TrnGPR.Series + '-' + LTRIM(STR(TrnGPR.GPNo)) AS GPNo, RTRIM(LTRIM(MstLedger.LedNmE)) AS PartyName " _
                    & "FROM TrnGPR INNER JOIN " _
                    & "MstLedger ON TrnGPR.CdPartyNm = MstLedger.CdLed INNER JOIN " _
                    & "TrnGPRL ON TrnGPR.EntNo = TrnGPRL.EntNo " _
                    & "WHERE (TrnGPR.IsEditDel = 'C') AND (TrnGPRL.PndStus = 'YES') AND (TrnGPR.GPTyp = 'R') AND (TrnGPR.Branchno = '" & branchno.ToString & "') " _
                    & "AND TrnGPRL.RtnQty < TrnGPRL.Qty" _
                    & " AND (RTRIM(LTRIM(MstLedger.LedNmE)) = '" + Replace(Gridtxtsupplier.TextBox1.Text, "'", "''") + "') AND (TrnGPR.GPDt <= '" + dt + "') " _
                    & "GROUP BY TrnGPR.Series + '-' + LTRIM(STR(TrnGPR.GPNo)), RTRIM(LTRIM(MstLedger.LedNmE))"

                    ' The rows are then read through dr5, which is tested for rows right after
                    ' this call.
                    fillreder(sql, "")
                    Dim k As Integer = 0
                    If dr5.HasRows Then
                        While dr5.Read
                            CheckedListBox1.Items.Add(dr5(0).ToString)
                            CheckedListBox1.SetItemChecked(k, False)
                            k = k + 1
                        End While
                    Else
                        ' With no gate pass the focus goes back to the supplier, not the date,
                        ' since the supplier is what limits the list.
                        MsgBox("There Is Not Gate Pass For This Supplier below On This Date !!", MsgBoxStyle.OkOnly, MsgTitle)
                        Gridtxtsupplier.Focus()
                        Exit Sub
                    End If
                    CheckedListBox1.Focus()
                    CheckedListBox1.SelectedIndex = 0
                End If

            ElseIf lblmode.Text = "EDIT MODE" Then
                ' In edit mode no list is reloaded; only focus moves, to the list for purchase
                ' orders and to the transport name otherwise.
                If cmbtype.Text = "Purchase Order" Then
                    CheckedListBox1.Focus()
                ElseIf cmbtype.Text = "Direct" Or cmbtype.Text = "Direct Stock" Then
                    txttransname.Focus()
                ElseIf cmbtype.Text = "Gate Pass" Then
                    txttransname.Focus()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter on the supplier needs a non-blank name that exactly matches an approved ledger. It
    ''' fills the address from Address1, then moves to the series or, when the series is disabled,
    ''' straight to the date.
    ''' </summary>
    Private Sub Gridtxtsupplier_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtsupplier.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            Dim Data As String = ""
            If Gridtxtsupplier.TextBox1.Text.Trim.Length <= 0 Then
                MsgBox("Enter The Supplier Name !!", MsgBoxStyle.OkOnly, MsgTitle)
                Gridtxtsupplier.TextBox1.Focus()
                Exit Sub
            Else
                sql = "SELECT Address1 FROM MstLedger where Approve='1' And LedNmE = @Supplier "
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@Supplier", Gridtxtsupplier.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    ' And evaluates both sides, but Convert.ToString turns DBNull into an empty
                    ' string without throwing, and GetString is reached only for a non-null value
                    ' other than a single space.
                    If (Convert.ToString(dr.GetValue(0)) <> " ") And dr.IsDBNull(0) = False Then
                        Data = Data + dr.GetString(0)
                    End If
                Else
                    MsgBox("Supplier Name is Not Match with Database", MsgBoxStyle.OkOnly, MsgTitle)
                    Gridtxtsupplier.TextBox1.Focus()
                    Exit Sub
                End If
                txtsupplieradd.Text = Data
                If gridtxtseries.Enabled = False Then
                    mtbmindate.Focus()
                Else
                    gridtxtseries.TextBox1.Focus()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The grid cursor goes to row 1, the only row left after clearform sets Rows to 2. Direct
    ''' insert uses column 2 when searching by item code and column 4 otherwise, through
    ''' SetATextBox; Direct edit uses column 12; Gate Pass and Purchase Order use column 20.
    ''' </summary>
    Private Sub mtbgateentrydate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbgateentrydate.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then

            If cmbtype.Text = "Direct" Or cmbtype.Text = "Direct Stock" Then
                If lblmode.Text = "INSERT MODE" Then
                    If rbitemcode.Checked = True Then
                        lbldesc.Visible = True
                        lbldesc.BringToFront()
                        MSF.Row = 1
                        MSF.Col = 2
                        SetATextBox()
                    Else
                        lbldesc.Visible = True
                        lbldesc.BringToFront()
                        MSF.Row = 1
                        MSF.Col = 4
                        SetATextBox()
                    End If

                Else
                    MSF.Row = 1
                    MSF.Col = 12
                    SetTextBox()
                End If
            ElseIf cmbtype.Text = "Gate Pass" Then
                lbldesc.Visible = True
                lbldesc.BringToFront()
                MSF.Row = 1
                MSF.Col = 20
                SetTextBox()
            ElseIf cmbtype.Text = "Purchase Order" Then
                lbldesc.Visible = True
                lbldesc.BringToFront()
                MSF.Row = 1
                MSF.Col = 20
                SetTextBox()
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler for several plain boxes: Enter is turned into Tab, so focus follows the form's
    ''' tab order.
    ''' </summary>
    Private Sub txtsupplieradd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsupplieradd.KeyPress, txtvehicleno.KeyPress, txttransname.KeyPress, txtbillno.KeyPress, mtbbilldate.KeyPress, txtchlnno.KeyPress, txtgateentryno.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    ''' <summary>
    ''' Enter on the LR number jumps straight to the bill number instead of following the tab order.
    ''' </summary>
    Private Sub txtlrno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtlrno.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            txtbillno.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The form and each panel are redrawn by the shared repaint helpers each time Windows paints
    ''' them.
    ''' </summary>
    Private Sub Frm_MIN_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub
    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub
    Private Sub PanBtn_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub
    Private Sub Panel9_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel9.Paint
        GropboxRePaint(Panel9)
    End Sub
    Private Sub Panel6_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub
    Private Sub Panel10_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel10.Paint
        GropboxRePaint(Panel10)
    End Sub
    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    ''' <summary>
    ''' Puts the form back into insert mode: counters v, no1 and ar are reset, a new number is
    ''' generated, the default series is refilled, and every header text, list and grid is emptied.
    ''' </summary>
    Private Sub clearform()
        v = 1
        lblmode.Text = "INSERT MODE"
        codegenerate()
        gridtxtseries.Enabled = True
        txtminno.Enabled = True
        cmbtype.Enabled = True
        filldefaultseries()
        Gridtxtsupplier.TextBox1.Enabled = True

        mtbmindate.Enabled = True
        ' The date box is given the whole server date-time as a string; the masked box keeps only
        ' what fits its mask.
        mtbmindate.Text = Convert.ToString(ServerDateTime)
        Gridtxtsupplier.TextBox1.Text = ""
        txtsupplieradd.Text = ""
        txttransname.Text = ""
        txtvehicleno.Text = ""
        txtlrno.Text = ""
        txtbillno.Text = ""
        mtbbilldate.Text = ""
        txtchlnno.Text = ""
        mtbchlndate.Text = ""
        txtgateentryno.Text = ""
        mtbgateentrydate.Text = ""
        txtremarks.Text = ""
        gridtxtrecevby.TextBox1.Text = ""
        txtassval.Text = ""
        txtamount.Text = ""
        txtnetamt.Text = ""
        txtrndoff.Text = ""
        CheckedListBox1.Enabled = True
        CheckedListBox1.Items.Clear()
        Gridtxtsupplier.gridvis()
        gridtxtrecevby.gridvis()
        gridtxtseries.gridvis()
        txtExpenses.Text = ""
        no1 = 0
        ' Setting Rows to 1 and then 2 drops every row after row 0 and adds one empty row to type
        ' into.
        MSF.Rows = 1
        MSF.Rows = 2
        changecommidity("COMMIDITY_TYPE")
        Flex_Data()
        LBMessage.Text = "Message"
        MSFTax.Visible = False
        PnlAltItm.Visible = False
        ' The alternate-item grid is cut back the same way, and its panel is hidden with the
        ' checkbox cleared.
        MSFAltItm.Rows = 1
        MSFAltItm.Rows = 2
        ChkAlt.Checked = False
        ar = -1
    End Sub

    ''' <summary>
    ''' The date is set again after clearform, and Save is enabled only when the user's Add right is
    ''' nonzero; with Add = 0 it stays disabled.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        clearform()
        cmbtype.Focus()
        gridtxtentno.Visible = False
        mtbmindate.Text = Convert.ToString(ServerDateTime)
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub

End Class
End Namespace
