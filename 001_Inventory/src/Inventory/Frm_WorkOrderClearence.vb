' Lists work orders whose iseditdel flag is 'C' and that have no actual start or end date, then
' lets the user record those dates with a remark and a progress note. btnprint1_Click fills the
' DGV grid from TrnTender joined to MstLedger, and it can narrow the list by ledger name and by
' order number. Double-clicking a row stores its Entno, clears the detail fields with CLR, shows
' Panel2 and loads the order through Fil_Textbox. Btnsave_Click writes the actual dates, remark
' and progress back to the row keyed by TxtEntno. The query methods share the sql, cn and dr
' variables along with the form's cmd field.
Imports Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Public Class Frm_WorkOrderClearence
    ''' <summary>
    ''' Each query method builds a new command here, so the field only holds the most recent one.
    ''' </summary>
    Dim cmd As SqlClient.SqlCommand
    Private URights As URR
    ''' <summary>
    ''' Set by a double-click on a grid row. A value of 0 means the row had no number, and no order
    ''' is opened.
    ''' </summary>
    Dim entno As Integer
    Private Sub Frm_WorkOrderClearence_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call condb()
        Panel1.Visible = True
        ' The search runs before the ledger lookup is set up below, using whatever filter values
        ' the controls hold at load.
        Call btnprint1_Click(sender, e)
        Panel2.Visible = False
        ' Sets up the ledger lookup: the column it shows, its table, and a query that lists each
        ' ledger name once in alphabetical order.
        GridtxtLed.fieldnm = "LedNmE"
        GridtxtLed.TabNm = "MstLedger"
        GridtxtLed.DbQuery = "SELECT DISTINCT dbo.MstLedger.LedNmE FROM MstLedger order by dbo.MstLedger.LedNmE"
    End Sub

    Public Sub UserRights()
        ' Get_Right fills URights for the current user and branch, keyed by the numeric Tag of the
        ' new work order menu item. Each flag equal to 1 adds one letter below, so full rights
        ' show AEDFVP.
        Call Get_Right(UserCode, CLng(MDIParent1.NewWorkOrderToolStripMenuItem1.Tag), branch, 1, URights)
        Dim strUserRight As String = ""
        If URights.Add = 1 Then
            strUserRight = strUserRight & "A"
        End If
        If URights.Edit = 1 Then
            strUserRight = strUserRight & "E"
        End If
        If URights.Del = 1 Then
            strUserRight = strUserRight & "D"
        End If
        If URights.Fshow = 1 Then
            strUserRight = strUserRight & "F"
        End If

        If URights.VEIW = 1 Then
            strUserRight = strUserRight & "V"
        End If
        If URights.Printing = 1 Then
            strUserRight = strUserRight & "P"
        End If
        Me.LblRight.Text = strUserRight
    End Sub
    Private Sub CLR()
        ' TxtOrderNo is the search filter box, not the detail box TxtOrderNoPnl2. Clearing it here
        ' therefore also empties the order number filter for the next search.
        TxtEntno.Text = ""
        TxtOrderNo.Text = ""
        TxtLednm.Text = ""
        TxtRemark.Text = ""
        TxtProgress.Text = ""
        ' Each picker is reset to now. A save without editing the actual dates then fails the gap
        ' check in Btnsave_Click.
        AproxEdt.Value = Date.Now
        AproxSdt.Value = Date.Now
        AActualEdt.Value = Date.Now
        AActualSDt.Value = Date.Now
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        sql = "SELECT TrnTender.Entno,  TrnTender.OrderNo,TrnTender.OrderDt, MstLedger.LedNmE,TrnTender.TotAmt"
        sql = sql & " FROM TrnTender INNER JOIN "
        sql = sql & " MstLedger ON TrnTender.CdLed = MstLedger.CdLed "
        ' Only orders with neither actual date set are listed. An order therefore drops out of
        ' later searches once Btnsave_Click records its dates.
        sql = sql & " WHERE iseditdel='C' AND ACTUALSDT IS NULL AND ACTUALEDT IS NULL "

        ' A filter is added only when its box is ticked and its text is non-empty. A ticked box
        ' with empty text lists everything.
        If ChkLedNm.Checked = True And GridtxtLed.TextBox1.Text <> "" Then
            sql = sql & " and Mstledger.lednme=@lednme"
        End If
        If ChkOrderNo.Checked = True And TxtOrderNo.Text <> "" Then
            sql = sql & " and TrnTender.Orderno=@orderno"
        End If
        sql = sql & " order by TrnTender.Orderno"

        cmd = New SqlClient.SqlCommand(sql, cn)
        ' Both parameters are always supplied; the query only references the ones whose filters
        ' were appended.
        cmd.Parameters.AddWithValue("@lednme", GridtxtLed.TextBox1.Text)
        cmd.Parameters.AddWithValue("@orderno", TxtOrderNo.Text)
        ' Closing first lets Open succeed whether or not cn was left open by an earlier query.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        Dim i As Integer
        i = 0
        DGV.Rows.Clear()
        While (dr.Read())
            DGV.Rows.Add()
            ' A column is copied only when it is not DBNull and not a single space, so skipped
            ' cells stay empty. The counter i tracks the row just added.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then DGV.Item(0, i).Value = (dr.GetValue(0))
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then DGV.Item(1, i).Value = (dr.GetValue(1))
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then DGV.Item(2, i).Value = (dr.GetValue(2))
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then DGV.Item(3, i).Value = (dr.GetValue(3))
            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then DGV.Item(4, i).Value = (dr.GetValue(4))

            i = i + 1
        End While
        ' Any count above one returns quietly; a count of one or less shows the message.
        If DGV.RowCount > 1 Then Exit Sub
        MsgBox("RECORD NOT FOUND..")
    End Sub
    Private Sub DGV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick
        Try
            Dim dr As Integer
            ' If there is no current row, this throws and the Catch shows the exception text.
            dr = DGV.CurrentRow.Index
            ' Passing the index through Int16 throws for indexes above 32767, and the Catch
            ' reports it.
            dr = CInt(Convert.ToString(Convert.ToInt16(dr)))
            ' An empty Entno cell converts to 0, which leaves Panel2 hidden.
            entno = CInt(DGV.Rows(dr).Cells(0).Value)
            If entno = 0 Then Exit Sub

            CLR()
            Panel2.Left = 5
            Panel2.Top = 5
            Panel2.Visible = True
            Call Fil_Textbox(entno)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub Fil_Textbox(ByVal no As Integer)
        Dim kk As Integer
        kk = no
        Dim clrnm As Integer = 0
        Try
            sql = ""
            ' Only the first five selected columns are read below.
            sql = "SELECT TrnTender.Entno, TrnTender.OrderNo, TrnTender.StartDt, TrnTender.EndDt, MstLedger.LedNmE, TrnTender.T1, TrnTender.T2, "
            sql = sql & " TrnTender.T3, TrnTender.T4, TrnTender.T5, TrnTender.T6, TrnTender.T7, TrnTender.T8, TrnTender.T9, TrnTender.T10, TrnTender.TotAmt, TrnTender.RefNo"
            sql = sql & " FROM TrnTender INNER JOIN"
            sql = sql & " MstLedger ON TrnTender.CdLed = MstLedger.CdLed INNER JOIN"
            sql = sql & " MstGen ON TrnTender.CdDepartment = MstGen.MstID"
            ' An order is found only if its department row in MstGen is named 'DEPARTMENT'. If
            ' none is found, the fields stay as CLR left them, and any error is shown in a message.
            sql = sql & " WHERE MstGen.MstName = 'DEPARTMENT' AND TRNTENDER.ENTNO=" & kk.ToString & ""
            cmd = New SqlClient.SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read() Then
                If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then TxtEntno.Text = dr.Item(0).ToString
                If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then TxtOrderNoPnl2.Text = dr.Item(1).ToString
                If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then AproxSdt.Value = CDate(dr.Item(2))
                If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then AproxEdt.Value = CDate(dr.Item(3))
                If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then TxtLednm.Text = dr.Item(4).ToString
            End If
            ' Focus moves to the actual start date, the first field the user must fill.
            AActualSDt.Focus()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        CLR()
        Panel2.Visible = False
    End Sub

    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Call frmset(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub
    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub
    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub Btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnsave.Click
        Dim rec As Integer
        ' The hour count from DateDiff must exceed 1. An end date equal to the start, before it,
        ' or exactly one hour after it is refused.
        If DateDiff(DateInterval.Hour, AActualSDt.Value, AActualEdt.Value) > 1 Then
        Else
            MsgBox("Enter Proper Date")
            Exit Sub
        End If
        If TxtRemark.Text = "" Then
            MsgBox("Please Enter Remark")
            Exit Sub
        End If
        ' The dates are joined into the text as formatted strings, while remark, progress and
        ' entno go in as parameters.
        sql = "UPDATE TRNTENDER SET ActualSDt='" & Support.Format(AActualSDt.Value.ToString, "yyyy/mm/dd") & "',actualedt='" & Support.Format(AActualEdt.Value.ToString, "yyyy/mm/dd") & "',remark=@remark, progress=@progress where entno=@entno"

        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@remark", TxtRemark.Text)
        cmd.Parameters.AddWithValue("@progress", TxtProgress.Text)
        ' The key comes from TxtEntno, which Fil_Textbox filled, not from the entno field.
        cmd.Parameters.AddWithValue("@entno", TxtEntno.Text)
        cn.Close()
        cn.Open()
        rec = cmd.ExecuteNonQuery
        ' When no row matches, no message appears and the fields keep their values.
        If rec > 0 Then
            MsgBox("Work Order Clear")
            CLR()
        End If
    End Sub

    Private Sub ChkLedNm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkLedNm.CheckedChanged
        If ChkLedNm.Checked = True Then
            GridtxtLed.Enabled = True
            GridtxtLed.Focus()
            ' Ticking the box opens the lookup grid with empty text. Unticking it clears the text
            ' and disables the lookup, so the search adds no ledger filter.
            GridtxtLed.gridvis()
            GridtxtLed.TextBox1.Text = ""
        Else
            GridtxtLed.TextBox1.Text = ""
            GridtxtLed.Enabled = False
        End If
    End Sub
    Private Sub ChkOrderNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkOrderNo.CheckedChanged
        If ChkOrderNo.Checked = True Then
            TxtOrderNo.Enabled = True
            TxtOrderNo.Focus()
            TxtOrderNo.Text = ""
        Else
            TxtOrderNo.Text = ""
            TxtOrderNo.Enabled = False
        End If
    End Sub

    Private Sub AActualSDt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtProgress.KeyPress, TxtRemark.KeyPress, AActualSDt.KeyPress, AActualEdt.KeyPress
        ' Pressing Enter in any of the four handled inputs moves focus to the next control, as Tab
        ' would.
        If Asc(e.KeyChar) = Keys.Return Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
End Class
End Namespace
