' Adds, edits, deletes and approves ledger records in MstLedger from the ledger master form. It
' also wires the form's keyboard flow, colours and painting. insert validates the name, the
' account type, tax registration numbers and dates, and the opening balance side, then picks a
' path from lblmode: updateproc for an edit, or a reserved entry number followed by insertproc for
' a new ledger. When MenuItm.Tag is "103", the save and delete buttons route to insert and delete;
' under any other tag they toggle the Approve flag or set Deactive. Every database step closes and
' reopens the shared connections cn or ConCommit around its command.
Option Strict Off
Option Explicit On
Imports System.Data
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class frm103_LedgerMaster
    Inherits System.Windows.Forms.Form

    Public Sub insert()
        Dim tarr1() As String
        Dim tarr2() As String
        Dim tarr4() As String
        Dim str As String
        ' Checks run in order and stop at the first failure, so the user fixes one field at a time
        ' and the matching tab and control get focus.
        If txtlegnme.Text = "" Then
            MsgBox("Enter the ledger name", , MsgTitle)
            txtlegnme.Focus()
            Exit Sub
        ElseIf comboacctype.SelectedItem = "SALES BOOK" Or comboacctype.SelectedItem = "PURCHASE BOOK" Or comboacctype.SelectedItem = "CASH BOOK" Or comboacctype.SelectedItem = "BANK BOOK" Then
        Else

            ' A group whose MstGrp.AccTyp is "PL" or "TR" also jumps to x, so ledgers under such
            ' groups need no GST, CST or PAN number.
            If Gridtxt12.TextBox1.Text <> "" Then
                sql = "Select AccTyp from MstGrp Where GrpNme = @grp"
                ' cn is shared across the form and may still be open from an earlier reader;
                ' closing it first keeps Open from failing on an already open connection.
                cmd = New SqlCommand(sql, cn) : cmd.Parameters.AddWithValue("@grp", Gridtxt12.TextBox1.Text) : cn.Close() : cn.Open()
                str = cmd.ExecuteScalar
                If str = "PL" Or str = "TR" Then
                    GoTo x
                End If
            End If

            ' GST, CST and PAN numbers are all required once the account is not a book type and
            ' its group is not PL or TR.
            If txtgst.Text = "" Then
                MsgBox("Please Enter The GST No.", , MsgTitle)
                tbc.SelectTab(0)
                Me.chkgst.Checked = True
                Exit Sub
            ElseIf txtcst.Text = "" Then
                MsgBox("Please Enter The CST No.", , MsgTitle)
                tbc.SelectTab(0)
                Me.chkcst.Checked = True
                Exit Sub
            ElseIf txtpanno.Text = "" Then
                MsgBox("Please Enter The PAN No.", , MsgTitle)
                tbc.SelectTab(0) : txtpanno.Focus() : Exit Sub

            End If
            If chkgst.Checked = True Then
                ' A date is accepted when IsDate parses it or when the mask is still empty ("/
                ' /"), so a ticked box with no date passes.
                If IsDate(Me.mktgstdate.Text) = True Or mktgstdate.Text.Trim = "/  /" Then
                Else
                    ' SendKeys selects the whole masked text so the user can type straight over
                    ' the bad date.
                    MsgBox("Enter the gstdate(DD/MM/YYYY)", , MsgTitle) : tbc.SelectTab(0) : SendKeys.Send("{Home}+{End}") : Me.mktgstdate.Focus() : Exit Sub
                End If
            End If
            If chkgst.Checked = True Then
                If mktgstdate.Text.Trim <> "/  /" Then
                    ' The date splits on "/" into day, month and year, e.g. "12/05/2001" gives
                    ' "12", "05", "2001". The third part is compared as text with "1945", so a
                    ' year of exactly 1945 is also rejected.
                    tarr1 = mktgstdate.Text.Split("/")
                    If tarr1(2) <= "1945" Then
                        MsgBox("Enter the Year After 1945", , MsgTitle) : tbc.SelectTab(0) : mktgstdate.Focus() : Exit Sub
                    End If
                End If
            End If
            If chkcst.Checked = True Then
                If IsDate(Me.mktcstdate.Text) = True Or mktcstdate.Text.Trim = "/  /" Then
                Else
                    MsgBox("Enter the cstdate(DD/MM/YYYY)", , MsgTitle) : tbc.SelectTab(0) : mktcstdate.Focus() : Exit Sub
                End If
            End If
            If chkcst.Checked = True Then
                If mktcstdate.Text.Trim <> "/  /" Then
                    tarr2 = mktcstdate.Text.Split("/")
                    If tarr2(2) <= "1945" Then
                        MsgBox("Enter the Year After 1945", , MsgTitle) : tbc.SelectTab(0) : mktcstdate.Focus() : Exit Sub
                    End If
                End If
            End If
            If chkstax.Checked = True Then
                If IsDate(Me.mktstaxdate.Text) = True Or mktstaxdate.Text.Trim = "/  /" Then
                Else
                    MsgBox("Enter the staxdate(DD/MM/YYYY)", , MsgTitle) : tbc.SelectTab(0) : mktstaxdate.Focus() : Exit Sub
                End If
            End If
            If chkstax.Checked = True Then
                If mktstaxdate.Text.Trim <> "/  /" Then
                    tarr4 = mktstaxdate.Text.Split("/")
                    If tarr4(2) <= "1945" Then
                        MsgBox("Enter the Year After 1945", , MsgTitle) : tbc.SelectTab(0) : mktstaxdate.Focus() : Exit Sub
                    End If
                End If
            End If

        End If
' Jump target for book types and PL/TR groups; the balance check below applies to every ledger.
x:
        ' A zero balance needs no Cr/Dr side. Val returns 0 for blank or non-numeric text, so
        ' those also skip the side check.
        If Val(txtbal.Text) = 0 Then
        ElseIf combocrdr.SelectedItem = "" Then
            MsgBox("Select the either Cr/Dr", , MsgTitle) : tbc.SelectTab(1) : combocrdr.Focus()
            Exit Sub
        End If

        Dim crdr As String = ""

        ' For "AS PER GROUP" accounts, both the group name and the subgroup name must exist in
        ' their masters before anything is written.
        If lblmode.Text = "INSERT MODE" Or lblmode.Text = "EDIT MODE" Then
            If comboacctype.Text = "AS PER GROUP" Then
                cmd = New SqlCommand("select CdGrp from MstGrp where GrpNme =@grp", cn)
                cmd.Parameters.AddWithValue("@grp", Me.Gridtxt12.TextBox1.Text)
                cn.Close() : cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read = False Then
                    ' The group grid is shown again so the user can pick a valid group; cn is
                    ' closed before leaving so the next command can reopen it.
                    MsgBox("Check The Group Name !!! ", , MsgTitle) : Me.Gridtxt12.gridvis() : Me.Gridtxt12.TextBox1.Focus() : cn.Close() : Exit Sub
                End If
                cn.Close()

                cmd = New SqlCommand("select CdSub from MstSub where SubNme =@sub", cn)
                cmd.Parameters.AddWithValue("@sub", Me.Gridtxt13.TextBox1.Text)
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read = False Then
                    MsgBox("Check The SubGroup Name !!! ", , MsgTitle) : Me.Gridtxt13.gridvis() : Me.Gridtxt13.TextBox1.Focus() : cn.Close() : Exit Sub
                End If
                cn.Close()
            End If
        End If

        ' In edit mode an unchanged name (still equal to the selected list item) updates directly.
        ' A new name is first checked against every other ledger code so the record does not clash
        ' with itself.
        If lblmode.Text = "EDIT MODE" Then
            If lboxledger.SelectedItem = txtlegnme.Text Then
                updateproc()
            Else
                cn.Close()
                cmd = New SqlCommand("select LedNme from MstLedger where LedNme = @name and CdLed <> @code ", cn)
                cmd.Parameters.AddWithValue("@name", txtlegnme.Text.Trim())
                cmd.Parameters.AddWithValue("@code", txtledgercode.Text)
                cn.Open()
                dr = cmd.ExecuteReader()
                If (dr.Read()) Then
                    ' Another ledger holds the name, whatever its letter case or trailing spaces.
                    MsgBox("This ledger name is already exists in database", , MsgTitle)
                    txtlegnme.Focus()
                Else
                    updateproc()
                End If
            End If
        Else
            ' Insert path: a name already in MstLedger stops the insert. code() is called again
            ' after the message so the form gets a fresh code for the next attempt.
            cn.Close()
            cmd = New SqlCommand("select LedNme from MstLedger where LedNme = @name ", cn)
            cmd.Parameters.AddWithValue("@name", txtlegnme.Text.Trim())
            cn.Open()
            dr = cmd.ExecuteReader()
            If (dr.Read()) Then
                MsgBox("This ledger name is already exists in database", , MsgTitle)
                txtlegnme.Focus()
                code()
            Else
                ' n1 counts failed reservations; each pass through l1 calls code() again before
                ' asking for the entry number.
                Dim n1 As Integer = 0
l1:
                code()

                ''''''''''''''''''''''''''''''''''''''''New Entry No. code '''''''''''''''''''''''''''''''''''''''''
                sql = "use tempdb " & vbCrLf & " exec NEw_entno 'led',@code,@db "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@code", txtledgercode.Text)
                cmd.Parameters.AddWithValue("@db", If(DbName, ""))
                cmd.Connection = cn
                cn.Close() : cn.Open()
                dr = cmd.ExecuteReader()
                If dr.Read Then
                    If dr.Item(0) = txtledgercode.Text Then
                        insertproc()
                        ' After a successful insert, this host's reservation row for this database
                        ' and type 'led' is removed from the tempdb duplicate-check table.
                        sql = "delete from tempdb.dbo.ins_Entno_Dup_Cheking where db=@db and typ='led' and host=host_name()"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@db", If(DbName, ""))
                        cmd.Connection = cn
                        cn.Close() : cn.Open()
                        Dim i2 As Integer = cmd.ExecuteNonQuery()
                    Else
                        ' Mismatches retry at most three times in all: n1 becomes 1 and 2 on the
                        ' first two failures (both retry) and 3 on the third, which gives up with
                        ' a message. When the procedure returns no row, nothing is inserted and
                        ' control falls through to fill.
                        n1 = n1 + 1
                        If n1 < 3 Then
                            GoTo l1
                        Else
                            MsgBox("Please try after sometime")
                            Exit Sub

                        End If
                    End If
                End If
                ''''''''''''''''''''''''''''''''''''''''New Entry No. code '''''''''''''''''''''''''''''''''''''''
            End If
        End If

        ' Each path that reaches here closes cn and reloads the form through fill; the early Exit
        ' Sub returns skip this.
        cn.Close() : fill()

    End Sub

    ''' <summary>
    ''' Deletes only in edit mode, after a Yes/No prompt. It removes the master row by the selected
    ''' list name and any opening-balance rows (Etyp 'Opn') in TrnLedger for the ledger code, then
    ''' logs the deletion with action "D".
    ''' </summary>
    Sub delete()
        Try
            If lblmode.Text = "EDIT MODE" Then
                If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                    ' The master row is matched by the name selected in lboxledger, while the
                    ' opening rows are matched by txtledgercode; both must refer to the same
                    ' ledger.
                    cmd = New SqlCommand("delete from MstLedger where LedNme=@name", cn)
                    cmd.Parameters.AddWithValue("@name", Convert.ToString(lboxledger.SelectedItem))
                    cn.Close() : cn.Open() : cmd.ExecuteReader()
                    sql = "If exists(Select Entno From TrnLedger Where CdAcc= @code And Etyp='Opn') Delete From TrnLedger Where CdAcc= @code and Etyp = 'Opn'"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@code", Convert.ToString(txtledgercode.Text))
                    cn.Close() : cn.Open() : cmd.ExecuteNonQuery()
                    cn.Close()
                    ' InsertLog runs while ConCommit is open, so ConCommit is reopened just before
                    ' the call and closed after it.
                    ConCommit.Close() : ConCommit.Open()
                    InsertLog("Ledger Master", txtlegnme.Text.Trim, Convert.ToString(txtledgercode.Text), 0, "D") : ConCommit.Close()
                    MsgBox("Data Is Deleted Sucessfully", , MsgTitle) : clear() : btndelete1.Enabled = False : btnsave1.Enabled = False
                    Gridtxt12.gridvis()
                    Gridtxt13.gridvis()
                Else
                    ' Answering No clears the form and calls code() instead of deleting.
                    clear() : code() : Gridtxt12.gridvis() : Gridtxt13.gridvis() : btndelete1.Enabled = False : btnsave1.Enabled = False
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, , MsgTitle)
        End Try
        ' Runs after the Try block even when an exception was shown, so the form always ends in
        ' insert mode with a refreshed list.
        lblmode.Text = "INSERT MODE" : fill()
    End Sub

    Private Sub txtaccno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtaccno.KeyPress
        ' Asc 13 is the Enter key; it moves focus on to the tab control instead of inserting a
        ' character.
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = ""
            tbc.Focus()
        End If
    End Sub

    Private Sub txtsalelimit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsalelimit.KeyPress
        ' The key code goes through onlynumber along with the box, and the returned code replaces
        ' the typed character.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtsalelimit))
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Purchased Limit" : txtpurlimit.Focus()
        End If
    End Sub

    Private Sub txtpurlimit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpurlimit.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtpurlimit))
        If Asc(e.KeyChar) = 13 Then
            btnsave1.Focus()
        End If
    End Sub

    Private Sub txtsalelimit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsalelimit.Enter
        ' Boxes take go_txt while focused and lo_txt on leaving, which highlights the active
        ' field.
        txtsalelimit.BackColor = go_txt
    End Sub

    Private Sub txtsalelimit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsalelimit.Leave
        txtsalelimit.BackColor = lo_txt
    End Sub

    Private Sub txtpurlimit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpurlimit.Leave
        txtpurlimit.BackColor = lo_txt
    End Sub

    Private Sub txtpurlimit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpurlimit.Enter
        txtpurlimit.BackColor = go_txt
    End Sub

    Private Sub frm103_LedgerMaster_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Paint handlers hand the form and each panel or tab page to the shared repaint helpers.
        FormRePaint(Me)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub

    Private Sub tbpaccper_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tbpaccper.Paint
        GropboxRePaint(tbpaccper)
    End Sub

    Private Sub tbpaddreg_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tbpaddreg.Paint
        GropboxRePaint(tbpaddreg)
    End Sub

    Private Sub tbpotherdetail_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tbpotherdetail.Paint
        GropboxRePaint(tbpotherdetail)
    End Sub

    ''' <summary>
    ''' Enter on the account type moves to the group box for "AS PER GROUP". Later focus calls
    ''' override earlier ones: a purchase book also shows cmbtype and focuses it, and any other type
    ''' focuses the first address line.
    ''' </summary>
    Private Sub comboacctype_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles comboacctype.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If comboacctype.Text = "AS PER GROUP" Then
                LBMessage.Text = "Enter The Group Name" : Gridtxt12.TextBox1.Focus()
            Else
                LBMessage.Text = "" : tbc.Focus()
            End If
            If comboacctype.Text = "PURCHASE BOOK" Then
                lbltype.Visible = True
                cmbtype.Visible = True
                cmbtype.Focus()
            Else
                lbltype.Visible = False
                cmbtype.Visible = False
                txtaddress1.Focus()
            End If
        End If
    End Sub

    Private Sub txtother1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtother1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The " & lbother2.Text : txtother2.Focus()
        End If
    End Sub

    Private Sub btnnew1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        newentry()
        ' Both branches enable Save only when URights.Add is nonzero.
        If MenuItm.Tag = 115 Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        End If
    End Sub

    Private Sub btnsave1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' Tag "103" is the normal ledger master: Save is re-enabled from the Add or Edit right,
        ' depending on the mode. Without that right the form is reset to a new entry and nothing
        ' is saved.
        If MenuItm.Tag = "103" Then
            If lblmode.Text.ToUpper = "INSERT MODE" Then
                btnsave1.Enabled = IIf(URights.Add = 0, False, True)
            Else
                btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
            End If
            If Not btnsave1.Enabled Then newentry()
            If Not btnsave1.Enabled Then Exit Sub
            insert()
        Else
            ConCommit.Close()
            ConCommit.Open()
            Dim kj As String
            kj = lboxledger.SelectedItem

            If cmbAPA.SelectedItem = "Pending" Then
                CmdCommit.CommandText = "UPDATE MstLedger set Approve='1' where LedNme=@name"
                CmdCommit.Parameters.Clear()
                ' A missing selection is sent as an empty string, so the update then matches no
                ' usable ledger name.
                CmdCommit.Parameters.AddWithValue("@name", If(kj, ""))
            ElseIf cmbAPA.SelectedItem = "Approved" Then
                CmdCommit.CommandText = "UPDATE MstLedger set Approve='0' where LedNme=@name"
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@name", If(kj, ""))
            Else
                ConCommit.Close()
                Exit Sub
            End If

            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()
            ConCommit.Close()
            ' Only the Pending-to-approved change shows a confirmation; both changes reload the
            ' list.
            If cmbAPA.SelectedItem = "Pending" Then
                MsgBox("Account Apporved SuccsessFully")
            End If
            fill()
        End If
    End Sub

    Private Sub btndelete1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click

        ' Under tag "103" Delete removes the ledger; under other tags it marks the selected ledger
        ' Deactive='Y' and hides the purchase type controls.
        If MenuItm.Tag = "103" Then
            delete()
        Else
            ConCommit.Close()
            ConCommit.Open()
            Dim kj As String
            kj = lboxledger.SelectedItem
            CmdCommit.CommandText = "UPDATE MstLedger set Deactive='Y' where LedNme=@name"
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@name", If(kj, ""))
            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()
            ConCommit.Close()
            MsgBox("Account Apporved Cancel SuccsessFully")
            lbltype.Visible = False
            cmbtype.Visible = False
            fill()
        End If
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the transfer panel and focuses its old account name box; btnclose hides the panel
    ''' again.
    ''' </summary>
    Private Sub BtnTranAcc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTranAcc.Click
        Panel1.Visible = True
        GridtxtoldAccname.TextBox1.Focus()
    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Panel1.Visible = False
    End Sub
End Class
End Namespace
