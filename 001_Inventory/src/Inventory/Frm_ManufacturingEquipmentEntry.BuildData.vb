' Loads one saved equipment entry into the form for editing, and resets the form to a blank insert
' state. builddata first calls NewData to clear every field and grid. It then runs a header query,
' three TrnEQPL queries that fill MSF2, MSF3 and MSF4 by Data code CON, PAK and INW, and finally
' an audit query that rebuilds the window title. Every query reuses the shared cn, cmd, dr and sql
' fields, so each reader is finished and the connection closed before the next query opens it. The
' remaining handlers switch the search filters on and off and move focus when Enter is pressed.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_ManufacturingEquipmentEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' entno1 selects the entry, and only the current branch's row with IsEditDel 'C' counts as its
    ''' header. The detail grids are filtered on EntNo alone, so they fill even when no header row
    ''' matches.
    ''' </summary>
    Private Sub builddata(ByVal entno1 As Integer)
        ' NewData must run first, because it empties fields that a NULL column would otherwise
        ' leave showing values from the previous record. It also writes "INSERT MODE", which the
        ' lines below replace with "EDIT MODE".
        NewData()
        Panel2.Visible = False
        lbltitle.Visible = True
        lblmode.Visible = True
        lblsearch.Visible = False
        lblmode.Text = "EDIT MODE"

        Dim x1 As Integer
        Dim x2 As Integer
        Dim tot As Double
        Dim s, s1, s2 As String

        'REM----------------------HEADER DETAIL
        sql = "SELECT TrnEQP.Series, TrnEQP.DocNo, TrnEQP.EQPNo, MstItm.ItemNmE, TrnEQP.Qty, TrnEQP.StartDt, TrnEQP.EndDt, TrnEQP.ExpCompDt, TrnEQP.EntNo," & _
                "TrnEQP.Remarks, TrnEQP.scrapper FROM TrnEQP" & _
          " INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem" & _
          " WHERE TrnEQP.IsEditDel = 'C' AND TrnEQP.Branchno = @BranchNo" & _
          " AND TrnEQP.EntNo = @EntNo" & _
          " ORDER BY TrnEQP.EQPNo"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@BranchNo", branchno.ToString)
        cmd.Parameters.AddWithValue("@EntNo", entno1.ToString)
        ' Open throws if the connection is already open, so closing first lets Open succeed
        ' whatever state cn was left in.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' For a NULL column, Convert.ToString returns an empty string, so the single-space
            ' test passes and IsDBNull is the check that skips it. A value of exactly one space is
            ' skipped too. GetInt64 throws unless EntNo is stored as a 64-bit integer.
            If Convert.ToString(dr.GetValue(8)) <> Chr(32) And Not dr.IsDBNull(8) Then txtmeecode.Text = dr.GetInt64(8)

            If Convert.ToString(dr.GetValue(0)) <> Chr(32) And Not dr.IsDBNull(0) Then
                gridtxtseries.TextBox1.Text = dr.GetString(0)
                ' ser keeps the series code in a class field as well as in the textbox.
                ser = dr.GetString(0)
                gridtxtseries.gridvis()
            End If

            If Convert.ToString(dr.GetValue(1)) <> Chr(32) And Not dr.IsDBNull(1) Then txtdocno.Text = dr.GetInt64(1)

            If Convert.ToString(dr.GetValue(2)) <> Chr(32) And Not dr.IsDBNull(2) Then
                GridtxtEQPNo.TextBox1.Text = dr.GetString(2)
                GridtxtEQPNo.gridvis()
            End If

            If Convert.ToString(dr.GetValue(3)) <> Chr(32) And Not dr.IsDBNull(3) Then
                Gridtxtequipmentname.TextBox1.Text = dr.GetString(3)
                Gridtxtequipmentname.gridvis()
            End If

            If Convert.ToString(dr.GetValue(4)) <> Chr(32) And Not dr.IsDBNull(4) Then txtqty.Text = dr.GetDouble(4)

            ' The VB6 "dd/mm/yyyy" pattern gives zero-padded day, month and four-digit year,
            ' because "mm" means month when it does not follow an hour. NewData filled this box
            ' with server time, and that value stays when StartDt is NULL.
            If Convert.ToString(dr.GetValue(5)) <> Chr(32) And Not dr.IsDBNull(5) Then mtbmestartdate.Text = VB6.Format(dr.GetDateTime(5).Date, "dd/mm/yyyy")

            ' A stored end date marks the entry as finished, so save, delete and row deletion are
            ' withdrawn. With no end date, the expected completion date becomes editable and the
            ' remaining-time label is shown.
            If Convert.ToString(dr.GetValue(6)) <> Chr(32) And Not dr.IsDBNull(6) Then
                mtbmeenddate.Text = VB6.Format(dr.GetDateTime(6).Date, "dd/mm/yyyy")
                btnsave1.Enabled = False
                btndelete1.Enabled = False
                chkdeleterow.Visible = False
            Else
                mtbexpcompdate.Enabled = True
                lblremaingtime.Visible = True
            End If

            ' A blank end date leaves only the mask's separators, which trim to "/  /". In that
            ' case, or for an admin login, the end date stays editable. A filled end date is
            ' locked for everyone else.
            E_dt = mtbmeenddate.Text
            mtbmeenddate.Enabled = True
            If (E_dt.Trim = "/  /") Then
            ElseIf ADminlog = True Then
            Else
                mtbmeenddate.Enabled = False
            End If

            If Convert.ToString(dr.GetValue(7)) <> Chr(32) And Not dr.IsDBNull(7) Then mtbexpcompdate.Text = VB6.Format(dr.GetDateTime(7).Date, "dd/mm/yyyy")

            If Convert.ToString(dr.GetValue(9)) <> Chr(32) And Not dr.IsDBNull(9) Then txtremark.Text = dr.GetString(9)

            ' GetValue is used here, so the column is turned into text whatever its stored type.
            If Convert.ToString(dr.GetValue(10)) <> Chr(32) And Not dr.IsDBNull(10) Then txtscrapper.Text = dr.GetValue(10)

        Else
            ' The detail queries below still run after this message.
            MsgBox("Record Not Fetch !!", MsgBoxStyle.OkOnly, MsgTitle)
        End If
        cn.Close()
        ' Setting Rows to 1 and then 2 drops all previous data and leaves one blank row under the
        ' fixed header.
        MSF2.Rows = 1
        MSF2.Rows = 2
        sql = "SELECT TrnEQPL.PartNo, MstItm.ItemNmE, TrnEQPL.UQty, TrnEQPL.Rate, TrnEQPL.Amount, TrnEQPL.AutoNo FROM TrnEQPL" & _
                  " INNER JOIN MstItm ON TrnEQPL.ItemCode = MstItm.CdItem" & _
                  " WHERE TrnEQPL.Data = 'CON' AND TrnEQPL.EntNo = @EntNo"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", entno1.ToString)
        cn.Open()
        dr = cmd.ExecuteReader
        x1 = 0

        ' x1 numbers the rows in column 0 as 1, 2, 3 and so on. Each record then adds a row and
        ' moves Row down, so the grid always ends with one blank row after the last record.
        Do While dr.Read
            x1 = x1 + 1
            MSF2.set_TextMatrix(MSF2.Row, 0, x1.ToString)

            If Convert.ToString(dr.GetValue(0)) <> Chr(32) And Not dr.IsDBNull(0) Then
                s = dr.GetString(0)
                MSF2.set_TextMatrix(MSF2.Row, 2, s.ToString)
            End If

            If Convert.ToString(dr.GetValue(1)) <> Chr(32) And Not dr.IsDBNull(1) Then
                s = dr.GetString(1)
                MSF2.set_TextMatrix(MSF2.Row, 4, s.ToString)
            End If

            If Convert.ToString(dr.GetValue(2)) <> Chr(32) And Not dr.IsDBNull(2) Then
                ' s is a String, so the Double is converted to text on assignment.
                s = dr.GetDouble(2)
                MSF2.set_TextMatrix(MSF2.Row, 6, s.ToString)
            End If

            If Convert.ToString(dr.GetValue(3)) <> Chr(32) And Not dr.IsDBNull(3) Then
                s = dr.GetDouble(3)
                MSF2.set_TextMatrix(MSF2.Row, 8, s.ToString)
            End If

            If Convert.ToString(dr.GetValue(4)) <> Chr(32) And Not dr.IsDBNull(4) Then
                s = dr.GetDouble(4)
                ' tot starts at 0 and grows with each non-NULL Amount, and the label is rewritten
                ' every time. For example, amounts of 100.5 and 200 leave "300.5". With no rows,
                ' the label keeps the "0" set by NewData.
                tot = tot + s
                lbltotAmt.Text = tot
                MSF2.set_TextMatrix(MSF2.Row, 10, s.ToString)
            End If

            If Convert.ToString(dr.GetValue(5)) <> Chr(32) And Not dr.IsDBNull(5) Then
                s = dr.GetInt32(5)
                MSF2.set_TextMatrix(MSF2.Row, 12, s.ToString)
            End If
            MSF2.Rows = MSF2.Rows + 1
            MSF2.Row = MSF2.Row + 1
        Loop
        cn.Close()
        cn.Close()

        MSF3.Rows = 1
        MSF3.Rows = 2
        ' Only PAK rows with a positive UQty are listed, so rows with a zero or negative quantity
        ' never reach MSF3.
        sql = "SELECT TrnEQPL.PartNo, MstItm.ItemNmE, TrnEQPL.Type, " & _
                 " MstItm.Unit AS Unit, TrnEQPL.UQty, TrnEQPL.Amount, TrnEQPL.AutoNo, TrnEQPL.ItemCode, TrnEQPL.Painting, TrnEQPL.Packing, TrnEQPL.Final, TrnEQPL.YESORNO FROM TrnEQPL" & _
                 " INNER JOIN MstItm ON TrnEQPL.ItemCode = MstItm.CdItem" & _
                 " WHERE TrnEQPL.Data = 'PAK' AND TrnEQPL.EntNo = @EntNo AND (TrnEQPL.UQty > 0)"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", entno1.ToString)
        cn.Open()
        dr = cmd.ExecuteReader

        x2 = 0
        ' The serial in column 0 restarts at 1 for this grid because x2 is reset just above.
        Do While dr.Read
            x2 = x2 + 1
            MSF3.set_TextMatrix(MSF3.Row, 0, x2.ToString)

            If Convert.ToString(dr.GetValue(0)) <> Chr(32) And Not dr.IsDBNull(0) Then
                s1 = dr.GetString(0)
                MSF3.set_TextMatrix(MSF3.Row, 1, s1.ToString)
            End If
            If Convert.ToString(dr.GetValue(1)) <> Chr(32) And Not dr.IsDBNull(1) Then
                s1 = dr.GetString(1)
                MSF3.set_TextMatrix(MSF3.Row, 2, s1.ToString)
            End If
            If Convert.ToString(dr.GetValue(2)) <> Chr(32) And Not dr.IsDBNull(2) Then
                s1 = dr.GetString(2)
                MSF3.set_TextMatrix(MSF3.Row, 3, s1.ToString)
            End If
            If Convert.ToString(dr.GetValue(3)) <> Chr(32) And Not dr.IsDBNull(3) Then
                s1 = dr.GetString(3)
                MSF3.set_TextMatrix(MSF3.Row, 4, s1.ToString)
            End If
            If Convert.ToString(dr.GetValue(4)) <> Chr(32) And Not dr.IsDBNull(4) Then
                s1 = dr.GetDouble(4)
                MSF3.set_TextMatrix(MSF3.Row, 5, s1.ToString)
            End If
            If Convert.ToString(dr.GetValue(5)) <> Chr(32) And Not dr.IsDBNull(5) Then
                s1 = dr.GetDouble(5)
                MSF3.set_TextMatrix(MSF3.Row, 6, s1.ToString)
            End If
            If Convert.ToString(dr.GetValue(6)) <> Chr(32) And Not dr.IsDBNull(6) Then
                s1 = dr.GetInt32(6)
                MSF3.set_TextMatrix(MSF3.Row, 7, s1.ToString)
            End If
            If Convert.ToString(dr.GetValue(7)) <> Chr(32) And Not dr.IsDBNull(7) Then
                s1 = dr.GetInt64(7)
                MSF3.set_TextMatrix(MSF3.Row, 8, s1.ToString)
            End If
            If Convert.ToString(dr.GetValue(8)) <> Chr(32) And Not dr.IsDBNull(8) Then
                s1 = dr.GetString(8)
                MSF3.set_TextMatrix(MSF3.Row, 9, s1.ToString)
            End If
            If Convert.ToString(dr.GetValue(9)) <> Chr(32) And Not dr.IsDBNull(9) Then
                s1 = dr.GetString(9)
                MSF3.set_TextMatrix(MSF3.Row, 10, s1.ToString)
            End If
            ' Setting Col chooses which cell of the current Row CellBackColor paints. A Final
            ' value of "NO" is shown pink, and any other value is left uncoloured.
            If Convert.ToString(dr.GetValue(10)) <> Chr(32) And Not dr.IsDBNull(10) Then
                s1 = dr.GetString(10)
                MSF3.set_TextMatrix(MSF3.Row, 11, s1.ToString)

                If s1 = "NO" Then
                    MSF3.Col = 11
                    MSF3.CellBackColor = Color.Pink
                End If
            End If
            If Convert.ToString(dr.GetValue(11)) <> Chr(32) And Not dr.IsDBNull(11) Then
                s1 = dr.GetString(11)
                MSF3.set_TextMatrix(MSF3.Row, 12, s1.ToString)

                ' YESORNO is always coloured when present: pink for "NO" and yellow for any other
                ' value. MSF3.Col stays at 12 after the loop.
                If s1 = "NO" Then
                    MSF3.Col = 12
                    MSF3.CellBackColor = Color.Pink
                Else
                    MSF3.Col = 12
                    MSF3.CellBackColor = Color.Yellow
                End If
            End If

            MSF3.Rows = MSF3.Rows + 1
            MSF3.Row = MSF3.Row + 1
        Loop
        cn.Close()
        cn.Close()

        MSF4.Rows = 1
        MSF4.Rows = 2
        ' The unit name comes from MstGen through the item's PurchaseUnit, limited to MstName
        ' 'UNIT'. Because this is an inner join, an INW row whose item has no matching unit entry
        ' is left out of MSF4.
        sql = "SELECT TrnEQPL.PartNo, MstItm.ItemNmE, MstGen.Name AS Unit, TrnEQPL.UQty, TrnEQPL.AutoNo, TrnEQPL.ItemCode, TrnEQPL.INWDate FROM TrnEQPL" & _
                " INNER JOIN MstItm ON TrnEQPL.ItemCode = MstItm.CdItem" & _
                " INNER JOIN MstGen ON MstItm.PurchaseUnit = MstGen.MstID" & _
                " WHERE TrnEQPL.Data = 'INW' AND TrnEQPL.EntNo = @EntNo AND MstGen.MstName = 'UNIT'"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", entno1.ToString)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        ' x2 is reused, so numbering restarts at 1 for MSF4.
        x2 = 0

        Do While dr.Read
            x2 = x2 + 1
            MSF4.set_TextMatrix(MSF4.Row, 0, x2.ToString)

            If Convert.ToString(dr.GetValue(0)) <> Chr(32) And Not dr.IsDBNull(0) Then
                s2 = dr.GetString(0)
                MSF4.set_TextMatrix(MSF4.Row, 2, s2.ToString)
            End If

            If Convert.ToString(dr.GetValue(1)) <> Chr(32) And Not dr.IsDBNull(1) Then
                s2 = dr.GetString(1)
                MSF4.set_TextMatrix(MSF4.Row, 4, s2.ToString)
            End If

            If Convert.ToString(dr.GetValue(2)) <> Chr(32) And Not dr.IsDBNull(2) Then
                s2 = dr.GetString(2)
                MSF4.set_TextMatrix(MSF4.Row, 6, s2.ToString)
            End If


            If Convert.ToString(dr.GetValue(3)) <> Chr(32) And Not dr.IsDBNull(3) Then
                s2 = dr.GetDouble(3)
                MSF4.set_TextMatrix(MSF4.Row, 8, s2.ToString)
            End If

            If Convert.ToString(dr.GetValue(4)) <> Chr(32) And Not dr.IsDBNull(4) Then
                s2 = dr.GetInt32(4)
                MSF4.set_TextMatrix(MSF4.Row, 10, s2.ToString)
            End If

            If Convert.ToString(dr.GetValue(5)) <> Chr(32) And Not dr.IsDBNull(5) Then
                s2 = dr.GetInt64(5)
                MSF4.set_TextMatrix(MSF4.Row, 12, s2.ToString)
            End If

            If Convert.ToString(dr.GetValue(6)) <> Chr(32) And Not dr.IsDBNull(6) Then
                ' The inward date uses the same day, month and year pattern as the header dates.
                s2 = VB6.Format(dr.GetDateTime(6).Date, "dd/mm/yyyy")
                MSF4.set_TextMatrix(MSF4.Row, 14, s2.ToString)
            End If

            MSF4.Rows = MSF4.Rows + 1
            MSF4.Row = MSF4.Row + 1
        Loop
        cn.Close()
        fillitemlt()
        fillIssueDetail()
        ' Both joins are left outer joins, so the audit row is still returned when the user or
        ' host no longer matches. Those names then show as "NONE".
        sql = "SELECT MstAddUser.UserNm, TrnEQP.UserDt, MstHost.HostNm FROM TrnEQP LEFT OUTER JOIN MstHost ON TrnEQP.Host = MstHost.Id LEFT OUTER JOIN MstAddUser ON TrnEQP.CdUser = MstAddUser.CdUser WHERE TrnEQP.EntNo = @EntNo"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", entno1.ToString)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' The title is reset before it is rebuilt, so loading several records in turn does not
            ' keep appending audit text.
            Me.Text = "Frm_ManufacturingMachineEntry"
            If Not IsDBNull((dr.GetValue(0))) Then
                username = dr.GetString(0)
            Else
                username = "NONE"
            End If
            If Not IsDBNull((dr.GetValue(2))) Then
                hostname = dr.GetString(2)
            Else
                hostname = "NONE"
            End If
            ' The title is the base text, ten spaces, the user name, five spaces, UserDt, five
            ' spaces and the host name.
            Me.Text = Me.Text & Space(10) & username & Space(5) &
                dr.GetDateTime(1) & Space(5) & hostname
        End If
        cn.Close()

    End Sub


    ''' <summary>
    ''' Checking the box enables the equipment-number search box and moves focus to it. Unchecking
    ''' it empties and disables the box.
    ''' </summary>
    Private Sub chkeqpno_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkeqpno.Click
        If chkeqpno.Checked = True Then
            gridtxtsrcheqpno.Enabled = True
            gridtxtsrcheqpno.Focus()
        Else
            gridtxtsrcheqpno.TextBox1.Text = ""
            gridtxtsrcheqpno.gridvis()
            gridtxtsrcheqpno.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' The equipment-name filter works the same way: enabled and focused when checked, emptied and
    ''' disabled when unchecked.
    ''' </summary>
    Private Sub chkeqpnm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkeqpnm.Click
        If chkeqpnm.Checked = True Then
            Gridtxtsrcheqpnm.Enabled = True
            Gridtxtsrcheqpnm.Focus()
        Else
            Gridtxtsrcheqpnm.TextBox1.Text = ""
            Gridtxtsrcheqpnm.gridvis()
            Gridtxtsrcheqpnm.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' The from and to pickers and their labels are enabled or disabled together, so the date range
    ''' is switched on and off as one filter.
    ''' </summary>
    Private Sub chkstartdt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkstartdt.Click
        If chkstartdt.Checked = True Then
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
    ''' Asc of the Enter character is 13, which equals Keys.Enter. On either checkbox it sends Tab,
    ''' which moves focus to the next control in tab order.
    ''' </summary>
    Private Sub chkeqpno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkeqpno.KeyPress, chkeqpnm.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
        End If
    End Sub
    ''' <summary>
    ''' Enter on the date checkbox skips the pickers and goes straight to the find button.
    ''' </summary>
    Private Sub chkstartdt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkstartdt.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            btnfind1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter in the number search box moves to the name checkbox. Together with the handlers below,
    ''' this keeps the order number, name, date range, find.
    ''' </summary>
    Private Sub gridtxtsrcheqpno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtsrcheqpno.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            chkeqpnm.Focus()
        End If
    End Sub
    Private Sub Gridtxtsrcheqpnm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtsrcheqpnm.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            chkstartdt.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter in the from picker moves to the to picker, and Enter there moves to find.
    ''' </summary>
    Private Sub dtpfrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpfrom.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            dtpto.Focus()
        End If
    End Sub
    Private Sub dtpto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpto.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            btnfind1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to insert mode. It calls codegenerate, empties the header fields, leaves
    ''' each of the five grids with only a header and one blank row, and preselects the default
    ''' series.
    ''' </summary>
    Private Sub NewData()
        codegenerate()
        gridtxtseries.TextBox1.Text = ""
        gridtxtseries.gridvis()
        txtdocno.Text = ""
        GridtxtEQPNo.TextBox1.Text = ""
        GridtxtEQPNo.gridvis()
        Gridtxtequipmentname.TextBox1.Text = ""
        Gridtxtequipmentname.gridvis()
        mtbmestartdate.Text = ""
        mtbmeenddate.Text = ""
        mtbexpcompdate.Text = ""
        lblremaingtime.Text = ""
        txtscrapper.Text = ""
        txtremark.Text = ""
        ' MSF and MSF1 are cleared here as well, although builddata refills only MSF2, MSF3 and
        ' MSF4.
        MSF.Rows = 1
        MSF.Rows = 2
        MSF1.Rows = 1
        MSF1.Rows = 2
        MSF2.Rows = 1
        MSF2.Rows = 2
        MSF3.Rows = 1
        MSF3.Rows = 2
        MSF4.Rows = 1
        MSF4.Rows = 2
        ' Re-enabling the end date undoes the lock builddata may have applied to a finished entry.
        mtbmeenddate.Enabled = True
        ' The end date is now blank, so row deletion is offered as on a tab change.
        chkdeleterow.Visible = tc1.SelectedTab.Text.Trim = "Consumable Item"
        ' The start date is locked and set from ServerDateTime, so a new entry starts at server
        ' time and not at a typed value.
        mtbmestartdate.Enabled = False
        mtbmestartdate.Text = Convert.ToString(ServerDateTime)
        ' The default series is filled after the series box has been emptied, so it replaces the
        ' blank value.
        filldefaultseries()
        gridtxtseries.TextBox1.Focus()
        ' The total is reset to "0" because builddata only writes it when a consumable row has an
        ' Amount.
        lbltotAmt.Text = "0"
        lblmode.Text = "INSERT MODE"
    End Sub

End Class
End Namespace
