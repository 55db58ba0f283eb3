' Handles the item master's search grid and loads the item picked in it into the form. Typing in
' the name or number box reruns a prefix LIKE query on MstItm into the shared DataSet ds and binds
' its first table to dgvitem. Clicking, double-clicking or key-up in the grid calls DispItm, which
' reads the full item into ds.Tables(1), fills the controls and the supplier grid MSF, and sets
' what can be edited or deleted. The form fields cn, cmd, da, dr and sql are reused by every
' method, and each query closes cn before reopening it. DispItm clears the flnme, flitno and flnmg
' flags while it writes into the search boxes and sets them again afterwards.
Imports System.Data.SqlClient
Imports AxMSFlexGridLib
Imports System.Math
Namespace Inventory
Partial Public Class Frm106_Itemmaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up an item code by exact English item name. Returns the first match as text, or an
    ''' empty string when no row matches.
    ''' </summary>
    Private Function getCdItem(ByVal txtval As String) As String
        cmd = New SqlCommand("select CdItem from MstItm where ItemNmE=@ItemNmE", cn)
        cmd.Parameters.AddWithValue("@ItemNmE", txtval)
        ' SqlConnection.Open throws if the connection is already open, so it is closed first
        ' whatever state an earlier query left it in.
        cn.Close()
        cn.Open()
        Dim dr As SqlDataReader
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            ' GetInt64 succeeds only if CdItem comes back as a 64-bit integer.
            getCdItem = Convert.ToString(dr.GetInt64(0))
        Else
            getCdItem = Convert.ToString("")
        End If
        cn.Close()
    End Function

    Private Sub txtitemnamee_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtitemnamee.GotFocus
        txtitemnamee.BackColor = go_txt
    End Sub
    ''' <summary>
    ''' Live search by name prefix, active only while flnme is True. ds.Reset drops every table,
    ''' including the MstItm1 detail table, so the fresh result always lands at Tables(0). Typing
    ''' "BO", for example, lists every item whose name starts with BO.
    ''' </summary>
    Private Sub txtitemnamee_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtitemnamee.TextChanged
        cn.Close()
        cn.Open()
        If flnme = True Then
            ds.Reset()
            sql = "select itemno,itemnme,cditem from MstItm where Data='ITM' AND itemnme like @name + '%'"
            ' MenuItm.Tag picks the query. 104 and any unlisted tag keep the plain list. 116
            ' filters on the Approve flag chosen in cmbAPA. 118 lists pending rate entries joined
            ' to the user table, which gives the grid different columns.
            If MenuItm.Tag = "104" Then
                sql = "select itemno,itemnme,cditem from MstItm where Data='ITM' AND itemnme like @name + '%'"
            ElseIf MenuItm.Tag = "116" Then
                If cmbAPA.Text = "Approved" Then
                    sql = "select ItemNo,ItemNme ,cditem from MstItm where Approve = '1' and Data='ITM'  AND itemnme like @name + '%' order by ItemNme "
                ElseIf cmbAPA.Text = "Pending" Then
                    sql = "select ItemNo,ItemNme,cditem  from MstItm where Approve <> '1' and Data='ITM' AND itemnme like @name + '%' order by ItemNme "
                Else
                    sql = "select ItemNo,ItemNme ,cditem  from MstItm Where Data='ITM' AND itemnme like @name + '%' order by ItemNme "
                End If
            ElseIf MenuItm.Tag = "118" Then
                sql = "SELECT  TrnItemRate.ItDate AS Date, MstItm.ItemNmE ,MstItm.CdItem, TrnItemRate.MinRate AS [Min. Rate],TrnItemRate.MaxRate AS [Max. Rate], MstAddUser.UserNm AS [User Name],TrnItemRate.Entno FROM TrnItemRate INNER JOIN MstItm ON TrnItemRate.CdItem = MstItm.CdItem INNER JOIN MstAddUser ON TrnItemRate.CdUser = MstAddUser.CdUser where Data='ITM' and TrnItemRate.Approve='P' AND MstItm.ItemNme like @name + '%' order by MstItm.ItemNme"
            Else
                sql = "select itemno,itemnme,cditem from MstItm where Data='ITM' AND itemnme like @name + '%'"
            End If
            ' The name is passed as a parameter and the % is appended in SQL. Any % or _ the user
            ' types still acts as a LIKE wildcard.
            da = New SqlDataAdapter(sql, cn)
            da.SelectCommand.Parameters.AddWithValue("@name", txtitemnamee.Text)
            da.Fill(ds, "MstItm")
            dgvitem.DataSource = ds.Tables(0)
        End If
    End Sub
    Private Sub txtitemno_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtitemno.GotFocus
        txtitemno.BackColor = go_txt
    End Sub
    ''' <summary>
    ''' Same prefix search on the item number, guarded by flitno. It is never filtered by approval
    ''' or menu.
    ''' </summary>
    Private Sub txtitemno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtitemno.TextChanged
        If flitno = True Then
            ds.Reset()
            da = New SqlDataAdapter("select itemno,itemnme,cditem from MstItm where Data='ITM' AND itemno like @itemno + '%'", cn)
            da.SelectCommand.Parameters.AddWithValue("@itemno", txtitemno.Text)
            cn.Close()
            cn.Open()
            da.Fill(ds, "MstItm")
            dgvitem.DataSource = ds.Tables(0)
            cn.Close()
        End If
    End Sub
    Private Sub combounit_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles combounit.GotFocus
        combounit.BackColor = go_txt
    End Sub
    ''' <summary>
    ''' Shows the pieces label and box once a unit is chosen.
    ''' </summary>
    Private Sub combounit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        lbpcs.Visible = True
        txtpcs.Visible = True
    End Sub
    Private Sub dgvitem_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvitem.CellContentDoubleClick
        DispItm()
        txtitemno.Focus()
    End Sub


    ''' <summary>
    ''' Enter (key code 13) only moves focus to the item number box. Any other key, such as an arrow
    ''' moving the current row, reloads the item under the new current row.
    ''' </summary>
    Private Sub dgvitem_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvitem.KeyUp
        If e.KeyCode = 13 Then
            e.Handled = True
            txtitemno.Focus()
            Exit Sub

        Else
            DispItm()

        End If


    End Sub

    Private Sub dgvitem_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvitem.CellClick
        DispItm()
    End Sub
    ''' <summary>
    ''' Loads the grid's current item into every field and then applies the rights, mode and usage
    ''' rules. Menus other than 104 return after the fields and supplier grid are filled, so only
    ''' menu 104 reaches the delete and lock checks.
    ''' </summary>
    Private Sub DispItm()

        Dim CdItem As String
        Dim readdata As SqlDataReader
        Dim SQLQuery As String
        Dim value1 As Double
        Dim value2 As Double
        Dim value3 As Double
        Dim value4 As Double
        Dim value5 As Double
        Dim value6 As Double
        Dim strField As String
        Dim cnt1 As Long
        ' With an empty grid there is no current row to read, so nothing changes.
        If Not dgvitem.RowCount > 0 Then
            Exit Sub
        End If
        ' Menu 104 edits existing items, so save follows the Edit right; other menus follow the
        ' Add right. A zero right disables the button.
        If MenuItm.Tag = "104" Then
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        End If
        ' The unit combo is re-enabled for menu 104 unless the user is neither enggoff nor admin
        ' and the form is in edit mode. lblmode still holds the mode of the previously loaded item
        ' at this point.
        If (enggoff = 0 And Not ADminlog) And lblmode.Text = "EDIT MODE" Then
        Else
            If MenuItm.Tag = "104" Then
                combounit.Enabled = True
            End If
        End If
        ' Every search query returns a CdItem column, so this works for all menus. A blank code
        ' stops here and leaves the previous item on screen.
        CdItem = NullStr(dgvitem("CdItem", dgvitem.CurrentRow.Index).Value)
        If CdItem = "" Then
            Exit Sub
        End If
        sql = "SELECT ItemNo, ItemNmE, UnitStock, PurUnitStock FROM MstItm WHERE CdItem = @CdItem and data='ITM'"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@CdItem", CdItem)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            ' The label appears when either stock column holds a real value, but it shows only
            ' PurUnitStock. With UnitStock 5 and PurUnitStock null, the label reads "PStock :-  "
            ' with no number.
            If (Convert.ToString(dr.GetValue(2)) <> " " And dr.IsDBNull(2) = False) Or (Convert.ToString(dr.GetValue(3)) <> " " And dr.IsDBNull(3) = False) Then
                lblstock.ForeColor = Color.MediumVioletRed
                lblstock.Text = "PStock :-  " & If(dr.IsDBNull(3), "", dr.GetDouble(3).ToString)
            Else
                lblstock.Text = ""
            End If
        Else
            lblstock.Text = ""
        End If
        cn.Close()

        ' Fill appends rows to an existing table. Without this Clear, Rows(0) below would keep
        ' showing the first item loaded since the last search.
        If ds.Tables.Count > 1 Then
            ds.Tables(1).Clear()
        End If

        SQLQuery = "SELECT CdItem, ItemNo, OItemNo, ItemNmE, ItemAliasE, Unit, Pcs, ROUND(ItWeight, 2) AS ItWeight, ItSize, ItCate, ItBarCd, ItGrCd, ItSGrCd, ItTxCd, ItPGrCd, LocNm, DeptCd, ROUND(MinQty, 2) AS MinQty, ROUND(MaxQty, 2) AS MaxQty, ROUND(Reorderlvl, 2) AS Reorderlvl, DrawingNo, ROUND(ItDiscPer, 2) AS ItDiscPer, ROUND(ItDiscAmt, 2) AS ItDiscAmt, ROUND(ChkMaintStock, 2) AS ChkMaintStock, ChkActInact, ChkStopSale, ChkAllDept, ChkInspec, ChkDailyRpt, ChkWeeklyRpt, ChkMonthlyRpt, ImgFileNm, ItemDesc, PODesc, AlternativeItem, PurchaseUnit, ROUND(Length, 2) AS Length, ROUND(Width, 2) AS Width, ROUND(Height, 2) AS Height, ROUND(Rate, 2) AS Rate, POQtyPlusMinus, ROUND(POQty, 2) AS POQty, InwardQtyPlusMinus, ROUND(InwardQty, 2) AS InwardQty,MaxQtyZero FROM MstItm WHERE (CdItem = @CdItem) AND (Data = 'ITM')"
        da = New SqlDataAdapter(SQLQuery, cn)
        da.SelectCommand.Parameters.AddWithValue("@CdItem", CdItem)
        da.Fill(ds, "MstItm1")

        ' Clearing these flags stops the text assignments below from firing the search handlers.
        ' Those handlers would Reset ds and replace the grid while this row is being read.
        flitno = False
        flnme = False
        flnmg = False

        ' Columns are read by position in the SELECT list above, so reordering that list shifts
        ' every field below. Position 2 is OItemNo, shown in the HSN box.
        txtcode.Text = ds.Tables(1).Rows(0).Item(0).ToString
        txtitemno.Text = ds.Tables(1).Rows(0).Item(1).ToString
        txthsncode.Text = ds.Tables(1).Rows(0).Item(2).ToString
        txtitemnamee.Text = ds.Tables(1).Rows(0).Item(3).ToString
        txtaliase.Text = ds.Tables(1).Rows(0).Item(4).ToString
        combounit.TextBox1.Text = ds.Tables(1).Rows(0).Item(5).ToString
        combounit.gridvis()
        If ds.Tables(1).Rows(0).Item(6).ToString = "" Then
            txtpcs.Text = ""
        Else
            ' Format gives a "0.00" string, which goes back into a Double, so trailing zeros are
            ' lost. A Pcs of 2.5 becomes "2.50", then 2.5, and the box shows "2.5".
            value1 = ds.Tables(1).Rows(0).Item(6).ToString
            value2 = Format(value1, "0.00")
            txtpcs.Text = value2
        End If
        ' Unlike Pcs, the weight keeps the formatted string, so a weight of 3 shows as "3.00".
        txtweight.Text = Format(ds.Tables(1).Rows(0).Item(7), "0.00")
        txtsize.Text = ds.Tables(1).Rows(0).Item(8).ToString
        cmbitemcategory.Text = ds.Tables(1).Rows(0).Item(9).ToString
        txtbarcode.Text = ds.Tables(1).Rows(0).Item(10).ToString
        ' Lookup pickers get their text from getname, called with a master name and the stored
        ' code. gridvis is called after each assignment.
        Gridtxt1.TextBox1.Text = getname("ITEM GROUP", ds.Tables(1).Rows(0).Item(11).ToString)
        Gridtxt1.gridvis()

        Gridtxtbrand.TextBox1.Text = getname("COMPANY NAME", ds.Tables(1).Rows(0).Item(12).ToString)
        Gridtxtbrand.gridvis()

        ' The tax name is read directly from msttax. If several rows match, the last one read
        ' wins; with no match the picker is blanked. cn is closed at this point because Fill
        ' leaves a closed connection closed, so Open succeeds without a prior Close.
        cmd = New SqlCommand("select taxnme from msttax where cdtax=@cdtax", cn)
        cmd.Parameters.AddWithValue("@cdtax", ds.Tables(1).Rows(0).Item(13).ToString)
        cn.Open()
        readdata = cmd.ExecuteReader
        If readdata.HasRows Then
            Do While readdata.Read
                Gridtxttaxgrp.TextBox1.Text = readdata.GetString(0)
            Loop
            Gridtxttaxgrp.gridvis()
        Else
            Gridtxttaxgrp.TextBox1.Text = ""
            Gridtxttaxgrp.gridvis()
        End If
        cn.Close()

        Gridtxtprodgrp.TextBox1.Text = getname("PRODUCT GROUP", ds.Tables(1).Rows(0).Item(14).ToString)
        Gridtxtprodgrp.gridvis()
        Gridtxtloc.TextBox1.Text = getname("LOCATION", ds.Tables(1).Rows(0).Item(15).ToString)
        Gridtxtloc.gridvis()
        Gridtxtdept.TextBox1.Text = getname("DEPARTMENT", ds.Tables(1).Rows(0).Item(16).ToString)
        Gridtxtdept.gridvis()

        txtminqty.Text = ds.Tables(1).Rows(0).Item(17).ToString
        txtmaxqty.Text = ds.Tables(1).Rows(0).Item(18).ToString

        ' A null MaxQtyZero means unchecked. Any positive maximum quantity then forces the box on:
        ' MaxQty 10 with MaxQtyZero False still ends checked.
        If IsDBNull(ds.Tables(1).Rows(0).Item("MaxQtyZero")) Then
            chkMaxQty.Checked = False
        Else
            If ds.Tables(1).Rows(0).Item("MaxQtyZero") = True Then
                chkMaxQty.Checked = True
            Else
                chkMaxQty.Checked = False
            End If
        End If
        If Val(txtmaxqty.Text) > 0 Then
            chkMaxQty.Checked = True
        End If

        txtreorderlvl.Text = ds.Tables(1).Rows(0).Item(19).ToString
        txtdrawingno.Text = ds.Tables(1).Rows(0).Item(20).ToString

        ' The discount type is reset first. A nonzero percent selects Disc(%), and a nonzero
        ' amount is checked second and overrides it, so when both are set the amount is shown.
        cbdisc.SelectedIndex = 0
        txtdisc.Text = ""
        If Not ds.Tables(1).Rows(0).Item(21).ToString = 0 Then
            cbdisc.SelectedItem = "Disc(%)"
            value3 = ds.Tables(1).Rows(0).Item(21).ToString
            value4 = Format(value3, "0.00")
            txtdisc.Text = value4
        End If
        If Not ds.Tables(1).Rows(0).Item(22).ToString = 0 Then
            cbdisc.SelectedItem = "Disc Amt"
            value5 = ds.Tables(1).Rows(0).Item(22).ToString
            value6 = Format(value5, "0.00")
            txtdisc.Text = value6
        End If

        ' These flag columns are compared to True directly. Unlike MaxQtyZero, they are read here
        ' with no null check first.
        If ds.Tables(1).Rows(0).Item(23) = True Then
            cbmaintstock.Checked = True
        Else
            cbmaintstock.Checked = False
        End If
        If ds.Tables(1).Rows(0).Item(24) = True Then
            chkactiveinactive.Checked = True
        Else
            chkactiveinactive.Checked = False
        End If
        If ds.Tables(1).Rows(0).Item(25) = True Then
            cbstopsale.Checked = True
        Else
            cbstopsale.Checked = False
        End If
        If ds.Tables(1).Rows(0).Item(26) = True Then
            chkalldepartment.Checked = True
        Else
            chkalldepartment.Checked = False
        End If

        If ds.Tables(1).Rows(0).Item(27) = True Then
            chkinspe.Checked = True
        Else
            chkinspe.Checked = False
        End If

        If ds.Tables(1).Rows(0).Item(28) = True Then
            chkdailyreport.Checked = True
        Else
            chkdailyreport.Checked = False
        End If
        If ds.Tables(1).Rows(0).Item(29) = True Then
            chkweeklyreport.Checked = True
        Else
            chkweeklyreport.Checked = False
        End If

        If ds.Tables(1).Rows(0).Item(30) = True Then
            chkmonthlyreport.Checked = True
        Else
            chkmonthlyreport.Checked = False
        End If
        txtimgfilenm.Text = ds.Tables(1).Rows(0).Item(31).ToString
        txtdesc.Text = ds.Tables(1).Rows(0).Item(32).ToString
        txtpodesc.Text = ds.Tables(1).Rows(0).Item(33).ToString
        ' The alternative item code is turned into a name by getitemname. The purchase unit code
        ' goes through getname with "UNIT".
        gridtxtalternativeitem.TextBox1.Text = getitemname(ds.Tables(1).Rows(0).Item(34).ToString)
        gridtxtalternativeitem.gridvis()
        Gridtxtpurchaseunit.TextBox1.Text = getname("UNIT", ds.Tables(1).Rows(0).Item(35).ToString)
        Gridtxtpurchaseunit.gridvis()

        txtlength.Text = ds.Tables(1).Rows(0).Item(36).ToString
        txtwidth.Text = ds.Tables(1).Rows(0).Item(37).ToString
        txtheight.Text = ds.Tables(1).Rows(0).Item(38).ToString
        txtrate.Text = ds.Tables(1).Rows(0).Item(39).ToString
        cmbpoqty.Text = ds.Tables(1).Rows(0).Item(40).ToString
        txtpoqty.Text = Format(ds.Tables(1).Rows(0).Item(41), "0.00")
        cmbinwardqty.Text = ds.Tables(1).Rows(0).Item(42).ToString
        txtinwardqty.Text = Format(ds.Tables(1).Rows(0).Item(43), "0.00")
        ' Setting Rows to 1 then 2 empties the supplier grid and leaves one blank data row. Each
        ' supplier is written at the current Row, then a row is added and Row advances. Two
        ' suppliers therefore leave four rows, the last one blank.
        MSF.Rows = 1
        MSF.Rows = 2
        sql = "SELECT dbo.MstLedger.LedNmE, dbo.MstItmL.City, MstItmL.AutoNo FROM dbo.MstItm INNER JOIN dbo.MstItmL ON dbo.MstItm.CdItem = dbo.MstItmL.CdItem INNER JOIN dbo.MstLedger ON dbo.MstItmL.CdPartyNm = dbo.MstLedger.CdLed where dbo.MstItm.CdItem = @CdItem Order By MstLedger.LedNme"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@CdItem", CdItem)
        cn.Close()
        cn.Open()
        dr1 = cmd.ExecuteReader()
        Do While dr1.Read
            ' Column 0 gets the row number, column 1 the ledger name, column 2 the city and column
            ' 3 the MstItmL AutoNo. A null or single-space value leaves its cell blank.
            MSF.set_TextMatrix(MSF.Row, 0, MSF.Row.ToString)
            If Convert.ToString(dr1.GetValue(0)) <> " " And dr1.IsDBNull(0) = False Then
                strField = dr1.GetString(0)
                MSF.set_TextMatrix(MSF.Row, 1, strField.ToString)
            End If

            If Convert.ToString(dr1.GetValue(1)) <> " " And dr1.IsDBNull(1) = False Then
                strField = dr1.GetString(1)
                MSF.set_TextMatrix(MSF.Row, 2, strField.ToString)
            End If

            If Convert.ToString(dr1.GetValue(2)) <> " " And dr1.IsDBNull(2) = False Then
                cnt1 = dr1.GetInt64(2)
                strField = cnt1.ToString
                MSF.set_TextMatrix(MSF.Row, 3, strField.ToString)
            End If

            MSF.Rows = MSF.Rows + 1
            MSF.Row += 1
        Loop
        cn.Close()
        Atxtset.Visible = False
        ' The production unit is read from MstGen using the product group name just placed in the
        ' picker. With no match, txtprodunit keeps whatever the previous item left in it.
        sql = "select Det1Eng from MstGen where MstName='PRODUCT GROUP' and name =@name"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@name", Gridtxtprodgrp.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            txtprodunit.Text = dr.GetString(0)
        End If
        cn.Close()
        ' The searches are live again now that all field writes are done.
        flnme = True
        flnmg = True
        flitno = True
        ' When direct save is ticked, the loaded item stays in insert mode. The locks and
        ' reference checks below apply only in edit mode.
        If chkdirectsave.Checked = True Then
            lblmode.Text = "INSERT MODE"
        Else
            lblmode.Text = "EDIT MODE"
        End If
        g = 1
        Gridtxt1.gridvis()
        ' Menu 118 copies the pending rates from the grid's "Min. Rate" and "Max. Rate" columns,
        ' which only the 118 query returns. Val turns a blank cell into 0.
        If MenuItm.Tag = "104" Then
        Else
            If MenuItm.Tag = "118" Then
                txtNewMinRate.Text = Val(dgvitem("Min. Rate", dgvitem.CurrentRow.Index).Value)
                txtNewMaxRate.Text = Val(dgvitem("Max. Rate", dgvitem.CurrentRow.Index).Value)
            End If
            Exit Sub
        End If

        If MenuItm.Tag = "104" Then
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
            btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        End If

        ' If the item name appears on any indent, purchase order or MIN line whose header
        ' IsEditDel is 'C', delete is disabled. These three checks match by name, not by code.
        cmd = New SqlClient.SqlCommand("SELECT dbo.MstItm.ItemNmE FROM dbo.TrnIndent INNER JOIN dbo.TrnIndentL ON dbo.TrnIndent.EntNo = dbo.TrnIndentL.EntNo INNER JOIN dbo.MstItm ON dbo.TrnIndentL.CdItem = dbo.MstItm.CdItem WHERE dbo.TrnIndent.IsEditDel = 'C' AND dbo.MstItm.Data = 'ITM' AND dbo.MstItm.ItemNmE = @ItemNmE", cn)
        cmd.Parameters.AddWithValue("@ItemNmE", txtitemnamee.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            cn.Close()
            btndelete1.Enabled = False

        End If
        cn.Close()

        cmd = New SqlClient.SqlCommand("SELECT dbo.MstItm.ItemNmE FROM dbo.TrnPOL INNER JOIN dbo.TrnPurchaseOrder ON dbo.TrnPOL.EntNo = dbo.TrnPurchaseOrder.EntNo INNER JOIN dbo.MstItm ON dbo.TrnPOL.CdItem = dbo.MstItm.CdItem WHERE dbo.MstItm.Data = 'ITM' AND dbo.MstItm.ItemNmE = @ItemNmE AND dbo.TrnPurchaseOrder.IsEditDel = 'C'", cn)
        cmd.Parameters.AddWithValue("@ItemNmE", txtitemnamee.Text)
        ' cn was closed just above, so Open can be called directly.
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            cn.Close()
            btndelete1.Enabled = False

        End If
        cn.Close()

        cmd = New SqlClient.SqlCommand("SELECT dbo.MstItm.ItemNmE FROM dbo.TrnMINL INNER JOIN dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo INNER JOIN dbo.MstItm ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem WHERE dbo.MstItm.Data = 'ITM' AND dbo.MstItm.ItemNmE = @ItemNmE AND dbo.TrnMIN.IsEditDel = 'C'", cn)
        cmd.Parameters.AddWithValue("@ItemNmE", txtitemnamee.Text)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            cn.Close()
            btndelete1.Enabled = False

        End If
        cn.Close()

        ' In edit mode, a user who is neither enggoff nor admin gets the identity, unit,
        ' classification and flag fields locked. If the item is marked active, save is disabled as
        ' well.
        If lblmode.Text = "EDIT MODE" Then
            If enggoff = 0 Then
                If ADminlog = False Then
                    txtitemno.Enabled = False
                    txtitemnamee.Enabled = False
                    txtaliase.Enabled = False
                    txtwidth.Enabled = False
                    txtheight.Enabled = False
                    Gridtxtprodgrp.Enabled = False
                    combounit.Enabled = False
                    txtlength.Enabled = False
                    txtpcs.Enabled = False
                    txtweight.Enabled = False
                    Gridtxtpurchaseunit.Enabled = False
                    cmbitemcategory.Enabled = False
                    txtbarcode.Enabled = False
                    Gridtxt1.Enabled = False
                    Gridtxtbrand.Enabled = False
                    cbmaintstock.Enabled = False
                    chkactiveinactive.Enabled = False
                    cbstopsale.Enabled = False
                    chkalldepartment.Enabled = False
                    chkinspe.Enabled = False
                    chkdailyreport.Enabled = False
                    chkweeklyreport.Enabled = False
                    chkmonthlyreport.Enabled = False
                    If chkactiveinactive.Checked = True Then
                        btnsave1.Enabled = False
                    End If
                    chkMaxQty.Enabled = False
                End If
            End If
            ' txtcode holds the CdItem loaded above. Any indent line for the item, whatever its
            ' header status, disables delete and returns at once.
            sql = "SELECT * FROM TrnIndentL WHERE CdItem = @CdItem"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@CdItem", txtcode.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read Then
                btndelete1.Enabled = False
                Exit Sub
            End If
            ' This block runs after each usage check that finds no row. The group, unit and
            ' purchase-unit boxes are therefore re-enabled for menu 104 as soon as the indent
            ' check passes, even if a later check returns early.
            If (enggoff = 0 And Not ADminlog) And lblmode.Text = "EDIT MODE" Then
                'do nothing
            Else
                If MenuItm.Tag = "104" Then
                    Gridtxtprodgrp.TextBox1.Enabled = True
                    txtprodunit.Enabled = True
                    combounit.TextBox1.Enabled = True
                    Gridtxtpurchaseunit.TextBox1.Enabled = True
                End If
            End If

            sql = "SELECT * FROM TrnPOL WHERE CdItem = @CdItem"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@CdItem", txtcode.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read Then
                btndelete1.Enabled = False
                Exit Sub
            End If
            If (enggoff = 0 And Not ADminlog) And lblmode.Text = "EDIT MODE" Then
                'do nothing
            Else
                If MenuItm.Tag = "104" Then
                    Gridtxtprodgrp.TextBox1.Enabled = True
                    txtprodunit.Enabled = True
                    combounit.TextBox1.Enabled = True
                    Gridtxtpurchaseunit.TextBox1.Enabled = True
                End If
            End If

            ' The last check covers MIN lines. When the item is used in none of the three tables,
            ' delete keeps the state set above.
            sql = "SELECT * FROM TrnMINL WHERE CdItem = @CdItem"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@CdItem", txtcode.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read Then
                btndelete1.Enabled = False
                Exit Sub
            End If

            ' A restricted user in edit mode is sent to the tax group picker. Otherwise menu 104
            ' re-enables the unit and group boxes once more.
            If enggoff = 0 And ADminlog = False And lblmode.Text = "EDIT MODE" Then
                Gridtxttaxgrp.Focus()
            Else
                If MenuItm.Tag = "104" Then
                    Gridtxtprodgrp.TextBox1.Enabled = True
                    txtprodunit.Enabled = True
                    combounit.TextBox1.Enabled = True
                    Gridtxtpurchaseunit.TextBox1.Enabled = True
                End If
            End If


        End If


    End Sub


End Class
End Namespace
