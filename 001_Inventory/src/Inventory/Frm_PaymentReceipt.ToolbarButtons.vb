' Toolbar and search-panel handlers for a payment/receipt entry form, plus paint handlers that
' pass each panel to a shared repaint helper. All database work goes through the shared sql, cmd,
' cn and dr members, reopened per query with Close then Open. The selected tab's text picks the
' payment or receipt path, and lblmode's text picks Add or Edit rights. Save runs a chain of
' checks that each exit early, then calls PayRec_date_check, code and insertproc in that order.
' Delete works on the entry number in oldcode.
Imports System.data.sqlclient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets for a new entry. Both clear routines and both balance refreshes run before code() and
    ''' before the inputs are enabled again.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        cmbAgainst.Items.Remove("Agreement No")
        gridtxtAgreeNo.TextBox1.Clear()
        clear()
        Clear1()
        showbal1()
        showbal()
        cmbpaycashbank.Focus()
        code()
        cmbpaydetail.Enabled = True
        mktpaydate.Enabled = True
        txtpayamt.Enabled = True
        ' A non-admin user gets an editable date only when the cash/bank selection at this point
        ' reads Cash.
        If ADminlog = False And cmbpaycashbank.SelectedItem = "Cash" Then
            mktpaydate.ReadOnly = False
        End If
        ' UCase makes the ACC test case-insensitive. ACC selects index 1; every other type selects
        ' the Cash item.
        If UCase(Module1.Soft_Type) = "ACC" Then
            cmbpaycashbank.SelectedIndex = 1
        Else
            cmbpaycashbank.SelectedItem = "Cash"
        End If
        gridtxtentno.Visible = False
        ' The default date comes from ServerDateTime rather than the local clock.
        mktpaydate.Text = Convert.ToString(ServerDateTime)
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub
    ''' <summary>
    ''' Each check shows a message and exits on failure, in this order: both ledgers approved, date
    ''' present and valid, month not closed, date inside the account period, right for the current
    ''' mode, and year after 2000.
    ''' </summary>
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        Dim apr As Integer = 0
        sql = "select approve from Mstledger where lednme=@lednme"
        cmd = New SqlCommand(sql, cn)
        ' With nothing selected the lookup uses an empty name, finds no row, and apr stays 0, so
        ' the entry is refused as unapproved.
        cmd.Parameters.AddWithValue("@lednme", If(cmbpaydetail.SelectedItem, ""))
        cn.Close() : cn.Open() : dr = cmd.ExecuteReader
        If dr.Read Then
            ' A NULL approve value is treated like a missing ledger, as 0.
            apr = IIf(IsDBNull(dr(0)), 0, dr(0))
        End If
        If apr = 0 Then
            MsgBox("Please approve the ledger first " + cmbpaydetail.SelectedItem)
            Exit Sub
        End If
        ' apr is reset so the party ledger check cannot pass on the first ledger's result.
        apr = 0
        sql = "select approve from Mstledger where lednme=@lednme"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@lednme", If(gridpaypartynm.TextBox1.Text, ""))
        cn.Close() : cn.Open() : dr = cmd.ExecuteReader
        If dr.Read Then
            apr = IIf(IsDBNull(dr(0)), 0, dr(0))
        End If
        If apr = 0 Then
            MsgBox("Please approve the ledger first " & gridpaypartynm.TextBox1.Text)
            Exit Sub
        End If
        ' A mask with only its separators left means no date was typed; a partial or impossible
        ' date is refused the same way, before anything converts it.
        If mktpaydate.Text.Trim = "/  /" Or Not IsDate(mktpaydate.Text) Then
            MsgBox("Enter The Date", , MsgTitle)
            mktpaydate.Focus()
            Exit Sub
        ElseIf ChkMonthEnd("Payment/Receipt", mktpaydate.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        End If
        ' This conversion runs only after IsDate has accepted the text above.
        Dim FromDate As Date = mktpaydate.Text
        ' Both bounds are inclusive, so a date equal to stdate or enddate is accepted.
        If FromDate < stdate Then
            MsgBox("Enter Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
            mktpaydate.Focus()
            Exit Sub
        ElseIf FromDate > enddate Then
            MsgBox("Enter Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
            mktpaydate.Focus()
            Exit Sub
        End If
        ' The button's Enabled state holds the permission result. It needs Add in insert mode and
        ' Edit in any other mode, and a disabled button ends the save.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        If btnsave1.Enabled = False Then
            Exit Sub
        End If
        If mktpaydate.Text.Trim = "/  /" Then
            MsgBox("Enter The Date", , MsgTitle)
            mktpaydate.Focus()
            Exit Sub
        End If
        ' The third slash-separated part is compared as text against "2000". A year part of "2000"
        ' or lower is refused.
        Dim Chk() As String = mktpaydate.Text.Split("/")
        If Chk(2) <= "2000" Then
            MsgBox("Enter the Year After 2000")
            mktpaydate.Focus()
            Exit Sub
        End If

        PayRec_date_check()
        code()
        insertproc()
        gridpaypartynm.TextBox1.Focus()
        ' Printing needs both the Save & Print tick and a nonzero Printing right. The Exit Sub
        ' inside skips the reset below, so the saved values stay on screen.
        Try
            If chksaveprint.Checked = True Then
                btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
                If btnprint1.Enabled = False Then
                    Exit Sub
                End If
                printbl()
            End If
        Catch ex As Exception
            MsgBox("Error While Generating Document " & vbCr & ex.ToString)
        End Try
        clear()
        showbal1()
        showbal()
        code()
        cmbAgainst.Items.Remove("Agreement No")
        gridtxtAgreeNo.TextBox1.Clear()
    End Sub

    ''' <summary>
    ''' Deletion is refused for a reconciled entry or a closed month. It goes ahead only in EDIT
    ''' MODE and after the user confirms.
    ''' </summary>
    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        Dim delCount As Integer
        sql = "Select Status from TrnLedger where EntNo=@EntNo "
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", If(oldcode, ""))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        ' One TrnLedger row with Status "1" is enough to block deletion. For example, rows with
        ' statuses 0, 1, 0 leave status at "1".
        Dim status As String = "0"
        While (dr.Read())
            If dr(0).ToString = "1" Then
                status = "1"
            End If
        End While
        If status = "1" Then
            MsgBox("Entry Reconciled Can't Delete", , MsgTitle)
            Exit Sub
        End If
        cn.Close()
        If ChkMonthEnd("Payment/Receipt", mktpaydate.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        End If
        cn.Close()
        If lblmode.Text = "EDIT MODE" Then
            If MsgBox("Are U Sure Want To Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The tab text decides which ledger-deletion helper runs. DeleteBilToBilData runs
                ' in both cases.
                If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
                    Deleteledpayment()
                Else
                    Deleteledreceipt()
                End If
                cn.Close()
                DeleteBilToBilData()
                cn.Close()
                ' The TrnPayRec row is not removed. It is flagged 'D' with the user, the server
                ' time and the host. Its affected-row count alone decides which message appears.
                sql = "Update TrnPayRec set IsEditDel='D' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where EntNo=@EntNo "
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                cmd.Parameters.AddWithValue("@DelHost", host1.ToString)
                cmd.Parameters.AddWithValue("@EntNo", If(oldcode, ""))
                cn.Close()
                cn.Open()
                delCount = cmd.ExecuteNonQuery
                cn.Close()
                ' Only TrnLedger rows matching both the entry number and EntType are removed. The
                ' existence test keeps the delete from running when none match.
                sql = "If exists (Select Entno From TrnLedger Where Entno= @EntNo and Etyp=@Etyp) Delete From TrnLedger Where Entno= @EntNo and Etyp= @Etyp"
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@EntNo", If(oldcode, ""))
                cmd.Parameters.AddWithValue("@Etyp", If(EntType, ""))
                cmd.ExecuteNonQuery()
                cn.Close()
                ' Both outcomes reset the form the same way; only the message differs.
                If delCount > 0 Then
                    MsgBox("Data Is Deleted Sucessfully", , MsgTitle)
                    clear()
                    Clear1()
                    code()
                Else
                    MsgBox("Data Is Not Deleted Sucessfully", , MsgTitle)
                    clear()
                    Clear1()
                    code()
                End If

            Else
                clear()
                Clear1()
                code()
            End If
            cmbpaycashbank.Focus()
            cn.Close()
        End If
        cn.Close()
    End Sub
  
    ''' <summary>
    ''' Opens the search panel with a title for the current tab and clears the old rows. It then
    ''' sets the date range and fills the grid, so fillgrid sees the new dates. Save and delete are
    ''' enabled from the Edit and Del rights.
    ''' </summary>
    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
            lbltitle.Text = "P a y m e n t E n t r y S e a r c h"
            panelsearch.Show()
            panelsearch.Top = 65
            panelsearch.Left = 1
            dgvsearch.Rows.Clear()
        Else
            lbltitle.Text = "R e c e i p t E n t r y S e a r c h"
            panelsearch.Show()
            panelsearch.Top = 65
            panelsearch.Left = 3
            dgvsearch.Rows.Clear()
        End If
        SetFromToDate()
        fillgrid()
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        chkdate.Checked = True
        dtpickerfrom.Enabled = True
        dtpickerto.Enabled = True
    End Sub

    ''' <summary>
    ''' The Printing right is checked on every click, not once when the form loads.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        End If
        printbl()

    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub btnfind1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind1.Click
        fillgrid()
    End Sub

    Private Sub btnclose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose1.Click
        panelsearch.Visible = False
        If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
            lbltitle.Text = "P  A  Y  M  E  N  T"
            cmbpaycashbank.Focus()
        ElseIf TabControl1.SelectedTab.Text.Trim = "Receipt" Then
            lbltitle.Text = "R  E  C  E  I  P  T"
            cmbpaycashbank.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Repainting is handed to FormRePaint for the form and GropboxRePaint for each panel.
    ''' </summary>
    Private Sub PaymentReceipt_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub panelsearch_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles panelsearch.Paint
        GropboxRePaint(panelsearch)
    End Sub

    Private Sub panelmain_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles panelmain.Paint
        GropboxRePaint(panelmain)
    End Sub
  
    Private Sub Panel4_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub panbilltobill_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles panbilltobill.Paint
        GropboxRePaint(panbilltobill)
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
  
    Private Sub Panel7_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel7.Paint
        GropboxRePaint(Panel7)
    End Sub

    Private Sub Panel6_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub

    Private Sub Panel8_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub

    ''' <summary>
    ''' accountye is split on spaces, and parts 0 and 5 are read as the period's start and end. If
    ''' the server date falls inside the period, the range runs from day 01 of sermon/seryear to
    ''' today. Otherwise it covers the whole period.
    ''' </summary>
    Sub SetFromToDate()
        Dim apDate As String, x() As String
        Dim flag As Integer
        apDate = VB6.Format(ServerDateTime, "dd/mm/yyyy")
        x = Module1.accountye.Split(" ")
        ' CDate turns each text into a date, so this compares date values, not text.
        If (CDate(apDate) >= CDate(x(0))) AndAlso (CDate(apDate) <= CDate(x(5))) Then
            flag = 1
        Else
            flag = 0
        End If
        If flag <> 0 Then
            ' The start day is fixed at 01, and sermon and seryear supply the month and year.
            Me.dtpickerfrom.Text = "01/" & (Module1.sermon & "/" & Module1.seryear)
            Me.dtpickerto.Text = apDate
        Else
            Me.dtpickerfrom.Text = x(0)
            Me.dtpickerto.Text = x(5)
        End If
    End Sub

    ''' <summary>
    ''' Enter loads the typed entry number and hides the lookup grid. Save and delete are disabled
    ''' right after the load.
    ''' </summary>
    Private Sub gridtxtentno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtentno.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            fillBuildData(gridtxtentno.TextBox1.Text)
            gridtxtentno.gridvis()
            btnsave1.Enabled = False
            btndelete1.Enabled = False
        End If
    End Sub
 
    ''' <summary>
    ''' The Payment/Contra tab prints through CashVouchar; every other tab uses PaymentReceipt.
    ''' </summary>
    Private Sub btnrecpayvou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrecpayvou.Click
        If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
            CashVouchar()
        Else
            PaymentReceipt()
        End If
    End Sub

    ''' <summary>
    ''' A payment advice exists only on the Payment/Contra tab; any other tab reports no record.
    ''' </summary>
    Private Sub btnpayadvice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnpayadvice.Click
        If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
            payadvice()
        Else
            MsgBox("Record Not Found", , MsgTitle)
        End If
    End Sub
End Class
End Namespace
