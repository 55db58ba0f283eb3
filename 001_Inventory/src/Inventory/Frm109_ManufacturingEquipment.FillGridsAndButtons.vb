' Loads the three component lists of a piece of manufacturing equipment into three grids, handles
' the form's paint, key and button events, looks up equipment by number or name, and checks for
' inactive items before a save. fillgrid1, fillgrid2 and fillgrid3 each reset their grid, query
' MstEQPL for one CdItem under a different Data code ('RMI', 'DI', 'PAK'), and append one grid row
' per record. Every database step shares the form-level connection cn, command cmd, reader dr1,
' sql string, dataset ds and adapter da, and closes and reopens cn before each use. The save
' button runs ChkInActiveItem first, which can set the shared Inactiveitem flag, and only then
' checks user rights and calls savedata.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm109_ManufacturingEquipment
    Inherits System.Windows.Forms.Form

    Private Sub fillgrid1(ByVal CdEqp As Integer)

        ' Shrinking to 1 row and growing back to 2 drops every old data row and leaves one blank
        ' row under the header. The loop writes at MSF.Row and then adds a row, so n records end
        ' in n + 2 rows with the last one blank; for example, 3 records give Rows = 5 when Row
        ' starts at 1.
        MSF.Rows = 1
        MSF.Rows = 2
        ' Raw-material lines ('RMI') take the name and Det1Eng from the 'PRODUCT GROUP' entries of
        ' MstGen, and they also need a matching MstItm row on CdItem. Because both joins are
        ' inner, a line missing either match is not shown. CdEqp is placed in the text as a quoted
        ' literal.
        sql = "SELECT MstEQPL.PartNo, MstGen.Name, MstEQPL.Type, MstGen.Det1Eng, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo,MstEQPL.ItemCode FROM MstEQPL INNER JOIN " & _
              "MstGen ON MstEQPL.PartNo = MstGen.MstID INNER JOIN MstItm ON MstEQPL.CdItem = MstItm.CdItem where MstEQPL.Data = 'RMI' AND MstGen.MstName = 'PRODUCT GROUP' and MstEQPL.CdItem='" & CdEqp.ToString & "'"
        cmd = New SqlCommand(sql, cn)
        ' Closing first means Open does not fail when an earlier call left the shared connection
        ' open, and it also ends any reader still open on it, such as dr1 from a previous fill.
        cn.Close()
        cn.Open()
        dr1 = cmd.ExecuteReader

        Do While dr1.Read

            ' Column 0 holds the running serial number; reader column i goes to grid column i + 1,
            ' so AutoNo ends up in column 7 and ItemCode, which the save writes back, in column 8.
            MSF.TextMatrix(MSF.Row, 0) = MSF.Row.ToString
            Dim temp As String
            Dim amt As Double
            Dim srn As Long

            ' Convert.ToString turns DBNull into an empty string, so the IsDBNull test is what
            ' skips nulls. A field holding exactly one space is also left blank. VB's And
            ' evaluates both sides, but neither side throws.
            If Convert.ToString(dr1.GetValue(0)) <> " " And dr1.IsDBNull(0) = False Then
                temp = dr1.GetString(0)
                MSF.TextMatrix(MSF.Row, 1) = temp.ToString
            End If
            If Convert.ToString(dr1.GetValue(1)) <> " " And dr1.IsDBNull(1) = False Then
                temp = dr1.GetString(1)
                MSF.TextMatrix(MSF.Row, 2) = temp.ToString
            End If
            If Convert.ToString(dr1.GetValue(2)) <> " " And dr1.IsDBNull(2) = False Then
                temp = dr1.GetString(2)
                MSF.TextMatrix(MSF.Row, 3) = temp.ToString
            End If

            If Convert.ToString(dr1.GetValue(3)) <> " " And dr1.IsDBNull(3) = False Then
                temp = dr1.GetString(3)
                MSF.TextMatrix(MSF.Row, 4) = temp.ToString
            End If

            If Convert.ToString(dr1.GetValue(4)) <> " " And dr1.IsDBNull(4) = False Then
                ' GetDouble and GetInt64 need the columns to be float and bigint in the database;
                ' any other column type makes the typed getter throw InvalidCastException.
                amt = dr1.GetDouble(4)
                MSF.TextMatrix(MSF.Row, 5) = amt.ToString
            End If
            If Convert.ToString(dr1.GetValue(5)) <> " " And dr1.IsDBNull(5) = False Then
                amt = dr1.GetDouble(5)
                MSF.TextMatrix(MSF.Row, 6) = amt.ToString
            End If
            If Convert.ToString(dr1.GetValue(6)) <> " " And dr1.IsDBNull(6) = False Then
                srn = dr1.GetInt64(6)
                temp = srn.ToString
                MSF.TextMatrix(MSF.Row, 7) = temp.ToString
            End If
            If Convert.ToString(dr1.GetValue(7)) <> " " And dr1.IsDBNull(7) = False Then
                srn = dr1.GetInt64(7)
                temp = srn.ToString
                MSF.TextMatrix(MSF.Row, 8) = temp.ToString
            End If
            ' The grid grows before Row advances, so Row never points past the last row; reversing
            ' these two lines would set Row out of range.
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1

        Loop
    End Sub
    Private Sub fillgrid2(ByVal CdEqp As Integer)

        ' Same reset as fillgrid1, so the direct-item grid also ends with one trailing blank row.
        MSF1.Rows = 1
        MSF1.Rows = 2
        ' Direct-item lines ('DI') join MstItm by item number, as the packing lines do, and take
        ' the unit from MstEQPL.
        sql = "SELECT MstEQPL.PartNo, MstItm.ItemNmE, MstEQPL.Type, MstEQPL.Unit, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo,MstEQPL.ItemCode FROM MstEQPL INNER JOIN " & _
              "MstItm ON MstEQPL.PartNo = MstItm.ItemNo where MstEQPL.Data = 'DI' and MstEQPL.CdItem='" & CdEqp.ToString & "'"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr1 = cmd.ExecuteReader

        ' The reader columns have the same order and types as in fillgrid1, so column i again goes
        ' to grid column i + 1.
        Do While dr1.Read

            MSF1.TextMatrix(MSF1.Row, 0) = MSF1.Row.ToString
            Dim temp As String
            Dim amt As Double
            Dim srn As Long

            If Convert.ToString(dr1.GetValue(0)) <> " " And dr1.IsDBNull(0) = False Then
                temp = dr1.GetString(0)
                MSF1.TextMatrix(MSF1.Row, 1) = temp.ToString
            End If
            If Convert.ToString(dr1.GetValue(1)) <> " " And dr1.IsDBNull(1) = False Then
                temp = dr1.GetString(1)
                MSF1.TextMatrix(MSF1.Row, 2) = temp.ToString
            End If
            If Convert.ToString(dr1.GetValue(2)) <> " " And dr1.IsDBNull(2) = False Then
                temp = dr1.GetString(2)
                MSF1.TextMatrix(MSF1.Row, 3) = temp.ToString
            End If

            If Convert.ToString(dr1.GetValue(3)) <> " " And dr1.IsDBNull(3) = False Then
                temp = dr1.GetString(3)
                MSF1.TextMatrix(MSF1.Row, 4) = temp.ToString
            End If

            If Convert.ToString(dr1.GetValue(4)) <> " " And dr1.IsDBNull(4) = False Then
                amt = dr1.GetDouble(4)
                MSF1.TextMatrix(MSF1.Row, 5) = amt.ToString
            End If
            If Convert.ToString(dr1.GetValue(5)) <> " " And dr1.IsDBNull(5) = False Then
                amt = dr1.GetDouble(5)
                MSF1.TextMatrix(MSF1.Row, 6) = amt.ToString
            End If
            If Convert.ToString(dr1.GetValue(6)) <> " " And dr1.IsDBNull(6) = False Then
                srn = dr1.GetInt64(6)
                temp = srn.ToString
                MSF1.TextMatrix(MSF1.Row, 7) = temp.ToString
            End If
            If Convert.ToString(dr1.GetValue(7)) <> " " And dr1.IsDBNull(7) = False Then
                srn = dr1.GetInt64(7)
                temp = srn.ToString
                MSF1.TextMatrix(MSF1.Row, 8) = temp.ToString
            End If
            MSF1.Rows = MSF1.Rows + 1
            MSF1.Row = MSF1.Row + 1

        Loop
    End Sub
    Private Sub fillgrid3(ByVal CdEqp As Integer)

        MSF2.Rows = 1
        MSF2.Rows = 2
        ' Packing lines ('PAK') use the same column list and MstItm join as the direct-item query,
        ' so the copy loop below matches fillgrid2 column for column.
        sql = "SELECT MstEQPL.PartNo, MstItm.ItemNmE, MstEQPL.Type, MstEQPL.Unit, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo,MstEQPL.ItemCode FROM MstEQPL INNER JOIN " & _
              "MstItm ON MstEQPL.PartNo = MstItm.ItemNo where MstEQPL.Data = 'PAK'" & _
              " and MstEQPL.CdItem='" & CdEqp.ToString & "'"

        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr1 = cmd.ExecuteReader

        ' Each packing record becomes one MSF2 row numbered by its row index, and ItemCode lands
        ' in column 8.
        Do While dr1.Read

            MSF2.TextMatrix(MSF2.Row, 0) = MSF2.Row.ToString
            Dim temp As String
            Dim amt As Double
            Dim srn As Long

            If Convert.ToString(dr1.GetValue(0)) <> " " And dr1.IsDBNull(0) = False Then
                temp = dr1.GetString(0)
                MSF2.TextMatrix(MSF2.Row, 1) = temp.ToString
            End If
            If Convert.ToString(dr1.GetValue(1)) <> " " And dr1.IsDBNull(1) = False Then
                temp = dr1.GetString(1)
                MSF2.TextMatrix(MSF2.Row, 2) = temp.ToString
            End If
            If Convert.ToString(dr1.GetValue(2)) <> " " And dr1.IsDBNull(2) = False Then
                temp = dr1.GetString(2)
                MSF2.TextMatrix(MSF2.Row, 3) = temp.ToString
            End If

            If Convert.ToString(dr1.GetValue(3)) <> " " And dr1.IsDBNull(3) = False Then
                temp = dr1.GetString(3)
                MSF2.TextMatrix(MSF2.Row, 4) = temp.ToString
            End If

            If Convert.ToString(dr1.GetValue(4)) <> " " And dr1.IsDBNull(4) = False Then
                amt = dr1.GetDouble(4)
                MSF2.TextMatrix(MSF2.Row, 5) = amt.ToString
            End If
            If Convert.ToString(dr1.GetValue(5)) <> " " And dr1.IsDBNull(5) = False Then
                amt = dr1.GetDouble(5)
                MSF2.TextMatrix(MSF2.Row, 6) = amt.ToString
            End If
            If Convert.ToString(dr1.GetValue(6)) <> " " And dr1.IsDBNull(6) = False Then
                srn = dr1.GetInt64(6)
                temp = srn.ToString
                MSF2.TextMatrix(MSF2.Row, 7) = temp.ToString
            End If
            If Convert.ToString(dr1.GetValue(7)) <> " " And dr1.IsDBNull(7) = False Then
                srn = dr1.GetInt64(7)
                temp = srn.ToString
                MSF2.TextMatrix(MSF2.Row, 8) = temp.ToString
            End If
            MSF2.Rows = MSF2.Rows + 1
            MSF2.Row = MSF2.Row + 1

        Loop
    End Sub

    ''' <summary>
    ''' All custom drawing is handed to the shared repaint helpers on every Paint event.
    ''' </summary>
    Private Sub Frm109_ManufacturingEquipment_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub TabPage1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage1.Paint
        ' The tab pages also call frmset on each repaint, so whatever it does to the page runs
        ' again every time the page is redrawn.
        GropboxRePaint(TabPage1)
        frmset(TabPage1)
    End Sub

    Private Sub TabPage2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage2.Paint
        GropboxRePaint(TabPage2)
        frmset(TabPage2)
    End Sub

    Private Sub TabPage3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage3.Paint
        GropboxRePaint(TabPage3)
        frmset(TabPage3)
    End Sub

    Private Sub PanBtn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub

    Private Sub txtsize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsize.KeyPress
        ' Enter (character 13) moves focus to the tab control TC1 instead of being typed into the
        ' box.
        If Asc(e.KeyChar) = 13 Then
            TC1.Focus()
        End If
    End Sub

    Private Sub txtkgperrate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtkgperrate.KeyPress
        ' The typed key is replaced by whatever character code onlynumber returns for it, with the
        ' text box passed along.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtkgperrate))
        If (Asc(e.KeyChar) = 13) Then

        End If
    End Sub

    Private Sub txtkgperrate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtkgperrate.Enter
        ' The focused box gets the go_txt background, and Leave restores lo_txt, marking which
        ' field is active.
        txtkgperrate.BackColor = go_txt
    End Sub

    Private Sub txtkgperrate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtkgperrate.Leave
        txtkgperrate.BackColor = lo_txt
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Adds 990000 to every ItemCode below 99999; for example, 1234 becomes 991234. The result
        ' is then above the threshold, so a second click leaves already-shifted rows alone.
        sql = "Update MstEQPL set ItemCode=ItemCode + 990000 where ItemCode < 99999"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        Dim no As Integer = cmd.ExecuteNonQuery
        cn.Close()
        ' CdItem is shifted the same way in a separate statement, so each column is moved on its
        ' own even when the other has no rows below 99999.
        sql = "Update MstEQPL set CdItem=CdItem + 990000 where CdItem < 99999"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        Dim no1 As Integer = cmd.ExecuteNonQuery
        cn.Close()
        ' The message appears if either update changed at least one row; when neither did, nothing
        ' is shown.
        If no1 > 0 Or no > 0 Then
            MsgBox("Update Successfully !!", MsgBoxStyle.OkOnly, MsgTitle)
        Else

        End If
    End Sub

    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        ' newdata resets the form, and Save is enabled only when the user's Add right is nonzero.
        newdata()
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' The flag is cleared before the check because ChkInActiveItem only ever sets it to True;
        ' a stale True would block every later save.
        Inactiveitem = False
        ChkInActiveItem()
        If Inactiveitem = True Then Exit Sub
        ' The right needed depends on the mode label: insert mode needs Add and any other mode
        ' needs Edit. Without it the form is reset by newdata and nothing is saved.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        If btnsave1.Enabled = False Then newdata()
        If btnsave1.Enabled = False Then Exit Sub
        savedata()
    End Sub

    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        deletedata()
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        PrintData()
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        exitform()
    End Sub

    Private Sub txtequipmentno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtequipmentno.TextChanged
        ' The LIKE pattern is built in SQL from the parameter, so the typed text is a prefix
        ' match; empty text lists every 'EQP' item.
        sql = "select ItemNo,ItemNme,cditem from MstItm where Data='EQP' And ItemNo Like @ItemNo + '%' order by itemno,itemnme "
        ' Reset drops the previous result table, so Tables(0) below is always this query's result.
        ds.Reset()
        da = New SqlDataAdapter(sql, cn)
        da.SelectCommand.Parameters.AddWithValue("@ItemNo", txtequipmentno.Text)
        cn.Close()
        cn.Open()
        da.Fill(ds, "MstItm")
        dgvitem.DataSource = (ds.Tables(0))
        dgvitem.Columns(1).Width = 250

        cn.Close()
        ' The cditem column is hidden from view but stays in the bound table.
        dgvitem.Columns(2).Visible = False
    End Sub

    Private Sub txtname_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtname.TextChanged
        ' Same lookup as by number, but matching the start of ItemNme.
        sql = "select ItemNo,ItemNme,cditem from MstItm where Data='EQP' And ItemNme Like @ItemNme + '%' order by itemno,itemnme "
        ds.Reset()
        da = New SqlDataAdapter(sql, cn)
        da.SelectCommand.Parameters.AddWithValue("@ItemNme", txtname.Text)
        cn.Close()
        cn.Open()
        da.Fill(ds, "MstItm")
        dgvitem.DataSource = (ds.Tables(0))
        dgvitem.Columns(1).Width = 250

        cn.Close()
        dgvitem.Columns(2).Visible = False
    End Sub
    Private Sub ComboBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.TextChanged
        ' The report type is written to the INI file at sPath; the value is "WIN" when the box is
        ' empty and the box's text otherwise.
        If ComboBox2.Text = "" Then
            INIWrite(sPath, "EQP_RPT_Type", "EQP RPT Type", "WIN")
        Else
            INIWrite(sPath, "EQP_RPT_Type", "EQP RPT Type", ComboBox2.Text)
        End If
    End Sub

    ''' <summary>
    ''' Scans MSF, then MSF1, then MSF2. For each row with a part number in column 1, it looks up
    ''' ChkActInact in Mstitm by the item name in column 2. At the first inactive item it shows its
    ''' name, sets Inactiveitem and stops, so later rows and grids are not checked.
    ''' </summary>
    Private Sub ChkInActiveItem()
        Dim isInactive As Boolean = False
        ' Rows - 2 skips the header row 0 and the trailing blank row the fills leave; for example,
        ' Rows = 5 checks rows 1 to 3.
        For Row As Integer = 1 To MSF.Rows - 2
            If MSF.TextMatrix(Row, 1) <> "" Then
                sql = "Select ChkActInact From Mstitm where ItemNme=@ItemNme"
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNme", MSF.TextMatrix(Row, 2))
                cn.Close()
                cn.Open()
                ' The NullStr result is converted to Boolean on assignment; the lookup matches on
                ' name, not on item number.
                isInactive = NullStr(cmd.ExecuteScalar)
                cn.Close()
                If isInactive = True Then
                    Inactiveitem = True
                    MsgBox("Selected Inactive Item : " & MSF.TextMatrix(Row, 2), MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If
            End If
        Next
        ' The direct-item grid is checked the same way, and only if no raw-material row was
        ' inactive.
        For Row As Integer = 1 To MSF1.Rows - 2
            If MSF1.TextMatrix(Row, 1) <> "" Then
                sql = "Select ChkActInact From Mstitm where ItemNme=@ItemNme"
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNme", MSF1.TextMatrix(Row, 2))
                cn.Close()
                cn.Open()
                isInactive = NullStr(cmd.ExecuteScalar)
                cn.Close()
                If isInactive = True Then
                    Inactiveitem = True
                    MsgBox("Selected Inactive Item : " & MSF1.TextMatrix(Row, 2), MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If
            End If
        Next
        ' The packing grid is checked last, with the same name-based lookup and early exit.
        For Row As Integer = 1 To MSF2.Rows - 2
            If MSF2.TextMatrix(Row, 1) <> "" Then
                sql = "Select ChkActInact From Mstitm where ItemNme=@ItemNme"
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNme", MSF2.TextMatrix(Row, 2))
                cn.Close()
                cn.Open()
                isInactive = NullStr(cmd.ExecuteScalar)
                cn.Close()
                If isInactive = True Then
                    Inactiveitem = True
                    MsgBox("Selected Inactive Item : " & MSF2.TextMatrix(Row, 2), MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If
            End If
        Next
    End Sub
End Class
End Namespace
