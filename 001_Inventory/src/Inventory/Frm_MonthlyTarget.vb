' Keeps twelve monthly target figures for each approved ledger party in MstTarget, one row per
' party code. Pressing Enter in the party box looks the name up to get its code, stored in
' LedCode, and loads any saved row into the month boxes. Save then updates or inserts that row,
' and Delete removes it after a confirmation. Save, New and Delete all end in Clear, so after a
' save or delete the user must press Enter in the party box again before Save has a code to write
' under. The shared connection cn is closed before each open and closed again after use.
Namespace Inventory
Public Class Frm_MonthlyTarget
    ''' <summary>
    ''' Rebuilt for every query, so it holds only the most recent command.
    ''' </summary>
    Dim cmd As SqlClient.SqlCommand
    ''' <summary>
    ''' Party code from the last Enter in the party box; Save and Delete use it, and Clear resets it
    ''' to zero.
    ''' </summary>
    Dim LedCode As Integer


    Public Sub New()
        InitializeComponent()
        Call frmset(Me)
    End Sub
    ''' <summary>
    ''' Resets the form for the next party. Zeroing LedCode makes Save do nothing until a party is
    ''' looked up again, and focus goes back to the party text box.
    ''' </summary>
    Private Sub Clear()
        ClearMonths()
        LedCode = 0
        Me.gridtxtPartyNm.TextBox1.Text = ""
        Me.gridtxtPartyNm.gridvis()
        Me.gridtxtPartyNm.TextBox1.Focus()

    End Sub

    ''' <summary>Empties the twelve month boxes.</summary>
    Private Sub ClearMonths()
        Me.txtJan.Text = ""
        Me.txtFeb.Text = ""
        Me.txtMar.Text = ""
        Me.txtApr.Text = ""
        Me.txtMay.Text = ""
        Me.txtJun.Text = ""
        Me.txtJul.Text = ""
        Me.txtAug.Text = ""
        Me.txtSep.Text = ""
        Me.txtOct.Text = ""
        Me.txtNov.Text = ""
        Me.txtDec.Text = ""
    End Sub

    Private Sub Frm_MonthlyTarget_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sets up the party lookup box. Its query matches ledger names that start with the box's
        ' text and lists only ledgers whose approve column is '1'.
        Me.gridtxtPartyNm.fieldnm = "Lednme"
        Me.gridtxtPartyNm.TabNm = "mstledger"
        Me.gridtxtPartyNm.DbQuery = "SELECT Distinct MstLedger.LedNme FROM MstLedger where Mstledger.approve='1' and MstLedger.LedNme Like  '" & Me.gridtxtPartyNm.TextBox1.Text & "%' "
        Me.gridtxtPartyNm.CheckValue = True

    End Sub
    Private Sub Frm_MonthlyTarget_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Call FormRePaint(Me)
    End Sub
    Private Sub PanBtn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        Call GropboxRePaint(PanBtn)
    End Sub
    Private Sub txtJan_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDec.KeyPress, txtOct.KeyPress, txtNov.KeyPress, txtSep.KeyPress, txtAug.KeyPress, txtJul.KeyPress, txtJun.KeyPress, txtMay.KeyPress, txtApr.KeyPress, txtMar.KeyPress, txtFeb.KeyPress, txtJan.KeyPress
        ' Each month box replaces every typed key with the character whose code onlynum returns.
        ' Enter then tabs onward, so the user can step from January to December by pressing Enter.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{Tab}")

    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub gridtxtPartyNm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtPartyNm.TKeyPress
        ' Enter turns the typed name into its CdLed code. If the code comes back as zero, the
        ' month boxes keep their contents and the target lookup is skipped.
        If e.KeyChar = Chr(13) Then
            sql = "Select CdLed From MstLedger Where LedNme = @LedNme"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@LedNme", Me.gridtxtPartyNm.TextBox1.Text)
            cn.Close()
            cn.Open()
            LedCode = NullNum(cmd.ExecuteScalar)
            cn.Close()
            If LedCode <> 0 Then
                ' The month columns are read back by name. Dec is bracketed because DEC is a
                ' reserved word in SQL Server.
                sql = "Select jan,feb,mar,apr,may,jun,jul,aug,sep,oct,nov,[dec] from MstTarget Where CdLed= " & LedCode
                cmd = New SqlClient.SqlCommand(sql, cn)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                ' With no saved target row, the month boxes are emptied.
                If dr.Read = True Then
                    Me.txtJan.Text = dr.Item("Jan")
                    Me.txtFeb.Text = dr.Item("Feb")
                    Me.txtMar.Text = dr.Item("Mar")
                    Me.txtApr.Text = dr.Item("Apr")
                    Me.txtMay.Text = dr.Item("May")
                    Me.txtJun.Text = dr.Item("Jun")
                    Me.txtJul.Text = dr.Item("Jul")
                    Me.txtAug.Text = dr.Item("Aug")
                    Me.txtSep.Text = dr.Item("Sep")
                    Me.txtOct.Text = dr.Item("Oct")
                    Me.txtNov.Text = dr.Item("Nov")
                    Me.txtDec.Text = dr.Item("Dec")
                Else
                    ClearMonths()
                End If
                cn.Close()
            End If
            ' Focus moves on whether or not a party was found.
            SendKeys.Send("{Tab}")
        End If

    End Sub

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' Without a looked-up party there is no key to save under, so nothing happens.
        If LedCode = 0 Then Exit Sub

        ' One batch lets the server choose what to do. If a row for the code exists it is updated
        ' in place; otherwise a new row is inserted, so repeated saves for one party reuse the
        ' same row.
        sql = "If Exists (Select CdLed From MstTarget Where CdLed = " & LedCode & ") Update MstTarget Set Jan=@Jan,Feb=@Feb,Mar=@Mar,Apr=@Apr,May=@May,Jun=@Jun,Jul=@Jul,Aug=@Aug,Sep=@Sep,Oct=@Oct,Nov=@Nov,[Dec]=@Dec Where CdLed = " & LedCode & " Else Insert Into MstTarget (CdLed,Jan,Feb,Mar,Apr,May,Jun,Jul,Aug,Sep,Oct,Nov,[Dec]) Values (" & LedCode & ",@Jan,@Feb,@Mar,@Apr,@May,@Jun,@Jul,@Aug,@Sep,@Oct,@Nov,@Dec)"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Jan", Me.txtJan.Text)
        cmd.Parameters.AddWithValue("@Feb", Me.txtFeb.Text)
        cmd.Parameters.AddWithValue("@Mar", Me.txtMar.Text)
        cmd.Parameters.AddWithValue("@Apr", Me.txtApr.Text)
        cmd.Parameters.AddWithValue("@May", Me.txtMay.Text)
        cmd.Parameters.AddWithValue("@Jun", Me.txtJun.Text)
        cmd.Parameters.AddWithValue("@Jul", Me.txtJul.Text)
        cmd.Parameters.AddWithValue("@Aug", Me.txtAug.Text)
        cmd.Parameters.AddWithValue("@Sep", Me.txtSep.Text)
        cmd.Parameters.AddWithValue("@Oct", Me.txtOct.Text)
        cmd.Parameters.AddWithValue("@Nov", Me.txtNov.Text)
        cmd.Parameters.AddWithValue("@Dec", Me.txtDec.Text)
        cn.Close()
        cn.Open()
        cmd.ExecuteNonQuery()
        cn.Close()
        Call Clear()

    End Sub

    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        Call Clear()
    End Sub

    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        ' Only a Yes deletes the row for the current LedCode. Either answer clears the form
        ' afterwards.
        If MsgBox("Are You Sure ? Want to Delete ! ! !", MsgBoxStyle.YesNo, MsgTitle) = vbYes Then
            sql = "Delete From MstTarget Where CdLed=" & LedCode
            cmd = New SqlClient.SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            cmd.ExecuteNonQuery()
            cn.Close()
        End If
        Call Clear()

    End Sub
End Class
End Namespace
