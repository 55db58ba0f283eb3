' Handles item entry and deletion on the purchase-order form. An Enter in the item-number or
' item-name grid editor writes the text into the current cell of msf, rejects a repeat on the last
' grid row, and looks the item up in MstItm with its unit and product group. It then fills the
' row's other cells and moves to the description cell, whose own Enter writes back to column 5 and
' moves on to column 14. The new-entry button clears the form and this host's temp rows, and the
' delete button marks the header deleted inside a transaction on ConCommit. The shared cn, cmd and
' dr are reused by each handler, so each query here closes and reopens cn first, and v carries the
' active row to SetTextBox.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the form for a new order. After clear(), it removes this database's 'po' rows from
    ''' tempdb.dbo.ins_Entno_Dup_Cheking that belong to the current workstation. host_name() is
    ''' evaluated by SQL Server for this session, so rows written from other machines are left in
    ''' place.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        clear()
        sql = "delete from tempdb.dbo.ins_Entno_Dup_Cheking where db=@db and typ='po' and host=host_name()"
        cmd.CommandText = sql
        cmd.Connection = cn
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@db", DbName)
        cn.Close()
        cn.Open()
        Dim rowAff As Integer = cmd.ExecuteNonQuery
        gridtxtentno.Visible = False
        mktextboxdt.Text = ServerDateTime
        ' Save is enabled only when the user's Add right is nonzero; IIf returns an Object here,
        ' which is converted to Boolean for Enabled.
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub

    ''' <summary>
    ''' Enter in the item-number editor commits the typed number, checks it for repeats, fills the
    ''' row from the item master and moves the cursor to the description cell.
    ''' </summary>
    Private Sub gridtxtitemcode_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtitemcode.TKeyPress
        e.Handled = False
        If Asc(e.KeyChar) = Keys.Enter Then

            txtdesc.Text = ""

            ' Writing msf.Text stores the typed value in whichever cell is current; the repeat
            ' test below runs only when that cell is column 2, and it reads the value back through
            ' TextMatrix(msf.Row, 2).
            msf.Text = gridtxtitemcode.TextBox1.Text
            ' Empty input abandons the row: the editor is hidden and focus goes to gridtxtpo1
            ' without any lookup.
            If gridtxtitemcode.TextBox1.Text = "" Then
                gridtxtpo1.TextBox1.Focus()
                gridtxtitemcode.Visible = False
                Exit Sub
            End If

            If msf.Col = 2 Then
                ' Check for Dublicate Item Name
                If lblmode.Text = "INSERT MODE" Then
                    ' The repeat check runs only on the last grid row (Row = Rows - 1). For
                    ' example, with Rows = 5 and Row = 4 it compares rows 1 to 3, while editing an
                    ' earlier row such as Row = 2 skips the check entirely.
                    If msf.Row > msf.Rows - 2 Then
                        Dim ct As Integer = 1
                        Dim itmcd As String
                        For ct = 1 To msf.Rows - 2
                            itmcd = msf.TextMatrix(ct, 2)
                            If msf.TextMatrix(msf.Row, 2) = itmcd Then
                                MsgBox("Item No. Can't Be Reapeted", MsgBoxStyle.OkOnly, MsgTitle)
                                Exit Sub
                            End If
                        Next
                        gridtxtitemcode.Visible = False
                        msf.Col = 6
                    Else
                        gridtxtitemcode.Visible = False
                        msf.Col = 6
                    End If
                ElseIf lblmode.Text = "EDIT MODE" Then
                    ' Edit mode applies the same last-row rule, but blank cells in column 2 are
                    ' skipped, so empty rows never count as a match.
                    Dim ct As Integer = 1
                    Dim curcd As String
                    Dim itmcd As String
                    If msf.Row > msf.Rows - 2 Then
                        curcd = msf.TextMatrix(msf.Row, 2)
                        For ct = 1 To msf.Rows - 2
                            itmcd = msf.TextMatrix(ct, 2)
                            If msf.TextMatrix(ct, 2) <> "" Then
                                If itmcd = curcd Then
                                    MsgBox("Item No Can't Be Reapeted", MsgBoxStyle.OkOnly, MsgTitle)
                                    Exit Sub
                                End If
                            End If
                        Next
                        gridtxtitemcode.Visible = False
                        msf.Col = 6

                    Else
                        gridtxtitemcode.Visible = False
                        msf.Col = 6

                    End If
                End If
            End If

            ' Both queries join MstGen twice, once for the purchase-unit row (MstName 'UNIT') and
            ' once for the product-group row, so an item missing either match returns no row.
            ' Non-Indent orders also fetch PurUnitStock as reader column 6.
            If cmbpotype.Text = "Indent" Then
                cmd = New SqlCommand("SELECT dbo.MstItm.ItemNmE, dbo.MstGen.Name, dbo.MstItm.CdItem, dbo.MstItm.Unit, MstGen_1.Det2Eng, dbo.MstItm.PODesc FROM dbo.MstItm INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN dbo.MstGen MstGen_1 ON dbo.MstItm.ItPGrCd = MstGen_1.MstID WHERE dbo.MstGen.MstName = 'UNIT' AND dbo.MstItm.Data = 'ITM' AND dbo.MstItm.ItemNo = @ItemNo AND MstGen_1.MstName = 'PRODUCT GROUP'", cn)
            Else
                cmd = New SqlCommand("SELECT dbo.MstItm.ItemNmE, dbo.MstGen.Name, dbo.MstItm.CdItem, dbo.MstItm.Unit, MstGen_1.Det2Eng, dbo.MstItm.PODesc, dbo.MstItm.PurUnitStock FROM dbo.MstItm INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN dbo.MstGen MstGen_1 ON dbo.MstItm.ItPGrCd = MstGen_1.MstID WHERE dbo.MstGen.MstName = 'UNIT' AND dbo.MstItm.Data = 'ITM' AND dbo.MstItm.ItemNo = @ItemNo AND MstGen_1.MstName = 'PRODUCT GROUP'", cn)
            End If
            cmd.Parameters.AddWithValue("@ItemNo", gridtxtitemcode.TextBox1.Text)

            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read() Then
                ' A product group whose Det2Eng is "NONE" stops the entry: the message is shown
                ' and the item-number editor reopens on column 2 through SetGridTextBox1 so the
                ' user can retype. Each field test treats null and a single space alike as empty.
                ' Convert.ToString turns DBNull into an empty string, so evaluating both sides of
                ' the non-short-circuit And does not throw.
                If Not (Convert.ToString(dr.GetValue(4)) = " ") And Not dr.IsDBNull(4) Then
                    If dr.GetString(4) = "NONE" Then
                        cn.Close()
                        MsgBox("Please Enter The Product Group Of Given Item No. In Item Master", MsgBoxStyle.OkOnly, MsgTitle)
                        msf.Col = 2
                        msf.Row = msf.Row
                        SetGridTextBox1()
                        txtdesc.Text = ""
                        Exit Sub
                    End If
                Else
                    msf.TextMatrix(msf.Row, 9) = 0
                End If
                ' Reader columns land in the grid as follows: 0 item name to column 4, 1 unit name
                ' to 13, 2 CdItem to 24, 3 Unit to 6, 4 product group to 9 (0 when empty), 5
                ' PODesc to 5, and, for non-Indent orders, 6 PurUnitStock to 10. Column 0 gets the
                ' row number.
                msf.TextMatrix(msf.Row, 0) = msf.Row
                If Not (Convert.ToString(dr.GetValue(0)) = " ") And Not dr.IsDBNull(0) Then
                    msf.TextMatrix(msf.Row, 4) = dr.GetString(0)
                Else
                    msf.TextMatrix(msf.Row, 4) = ""
                End If
                If Not (Convert.ToString(dr.GetValue(1)) = " ") And Not dr.IsDBNull(1) Then
                    msf.TextMatrix(msf.Row, 13) = dr.GetString(1)
                Else
                    msf.TextMatrix(msf.Row, 13) = ""
                End If
                If Not (Convert.ToString(dr.GetValue(2)) = " ") And Not dr.IsDBNull(2) Then
                    ' GetInt64 requires CdItem to come back as a bigint; any other column type
                    ' makes the reader throw an InvalidCastException.
                    msf.TextMatrix(msf.Row, 24) = dr.GetInt64(2)
                Else
                    msf.TextMatrix(msf.Row, 24) = ""
                End If
                If Not (Convert.ToString(dr.GetValue(3)) = " ") And Not dr.IsDBNull(3) Then
                    msf.TextMatrix(msf.Row, 6) = dr.GetString(3)
                Else
                    msf.TextMatrix(msf.Row, 6) = ""
                End If
                If Not (Convert.ToString(dr.GetValue(4)) = " ") And Not dr.IsDBNull(4) Then
                    msf.TextMatrix(msf.Row, 9) = dr.GetString(4)
                Else
                    msf.TextMatrix(msf.Row, 9) = 0
                End If
                If Not (Convert.ToString(dr.GetValue(5)) = " ") And Not dr.IsDBNull(5) Then
                    msf.TextMatrix(msf.Row, 5) = dr.GetString(5)
                Else
                    msf.TextMatrix(msf.Row, 5) = ""
                End If
                ' Indent queries select only six columns, so reader index 6 is read only for other
                ' order types.
                If cmbpotype.Text <> "Indent" Then
                    If Not (Convert.ToString(dr.GetValue(6)) = " ") And Not dr.IsDBNull(6) Then
                        msf.TextMatrix(msf.Row, 10) = dr.GetDouble(6)
                    Else
                        msf.TextMatrix(msf.Row, 10) = ""
                    End If
                End If

            End If

            ' If no item matched, nothing above is filled, yet the editor still closes and the
            ' cursor still moves to the description cell in column 5.
            cn.Close()
            gridtxtitemcode.Visible = False

            msf.Col = 5
            msf.Row = msf.Row
            ' v keeps the active row for SetTextBox, which is called while the grid sits on column
            ' 5.
            v = msf.Row
            SetTextBox()

        End If


    End Sub

    ''' <summary>
    ''' Enter in the item-name editor follows the same flow as the item-number handler, keyed on the
    ''' name. It additionally shows the category, enforces the preferred-vendor link when enabled,
    ''' and shows the last rates before the repeat check.
    ''' </summary>
    Private Sub gridtxtitemname_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtitemname.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then

            Me.LBLEFTINFO.Text = ""
            msf.Text = gridtxtitemname.TextBox1.Text

            If gridtxtitemname.TextBox1.Text = "" Then
                gridtxtpo1.TextBox1.Focus()
                gridtxtitemname.Visible = False
                Exit Sub
            End If
            If msf.Text <> "" Then
                ' lblCatagory receives ItCate of the matching item through NullStr, or an empty
                ' string when no row matches.
                sql = "Select MstItm.ItCate from MstItm where MstItm.ItemNme =@ItemName "
                cn.Close()
                cn.Open()
                cmd.CommandText = sql
                cmd.Connection = cn
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@ItemName", gridtxtitemname.TextBox1.Text)
                dr = cmd.ExecuteReader
                Dim catno As String = ""
                If dr.Read() Then
                    catno = NullStr(dr(0))
                End If
                lblCatagory.Text = catno.ToString
            End If

            If msf.Col = 4 Then

                ' When IsPreferVendor is set, the item must be linked in MstItmL to the ledger
                ' named in gridpartynm. Otherwise the message is shown and the handler exits with
                ' the editor still open; HasRows decides this without reading a row.
                If IsPreferVendor Then
                    sql = "Select MstItmL.CdItem From MstItmL Inner Join MstItm on MstItmL.CdItem=MstItm.CdItem Inner Join MstLedger on MstItmL.CdPartyNm=MstLedger.CdLed Where MstItm.ItemNme =@ItemName And MstLedger.LedNme = @PartyName"
                    cn.Close()
                    cn.Open()
                    cmd.CommandText = sql
                    cmd.Connection = cn
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@ItemName", gridtxtitemname.TextBox1.Text)
                    cmd.Parameters.AddWithValue("@PartyName", gridpartynm.TextBox1.Text)
                    drpo = cmd.ExecuteReader
                    If drpo.HasRows Then
                        cn.Close()
                    Else
                        MsgBox("Party Not Prefer For " & gridtxtitemname.TextBox1.Text, MsgBoxStyle.OkOnly, MsgTitle)
                        cn.Close()
                        Exit Sub
                    End If
                End If
                ' ShowLastThreeRate runs before the repeat check, so it is called even when the
                ' name is then rejected as a repeat.
                ShowLastThreeRate()
                If lblmode.Text = "INSERT MODE" Then
                    Dim ct As Integer = 1
                    Dim itmnm As String
                    ' Same last-row rule as the item-number handler, applied to column 4: only Row
                    ' = Rows - 1 is compared against rows 1 to Rows - 2.
                    If msf.Row > msf.Rows - 2 Then
                        For ct = 1 To msf.Rows - 2
                            itmnm = msf.TextMatrix(ct, 4)
                            If msf.TextMatrix(msf.Row, 4) = itmnm Then
                                MsgBox("Item Name Can't Be Reapeted", MsgBoxStyle.OkOnly, MsgTitle)
                                Exit Sub
                            End If
                        Next
                        gridtxtitemname.Visible = False
                        msf.Col = 6
                    Else
                        gridtxtitemname.Visible = False
                        msf.Col = 6
                    End If
                ElseIf lblmode.Text = "EDIT MODE" Then
                    Dim ct As Integer = 1
                    Dim curnm As String
                    Dim itmnm As String
                    If msf.Row > msf.Rows - 2 Then
                        curnm = msf.TextMatrix(msf.Row, 4)
                        For ct = 1 To msf.Rows - 2
                            itmnm = msf.TextMatrix(ct, 4)
                            If msf.TextMatrix(ct, 4) <> "" Then
                                If itmnm = curnm Then
                                    MsgBox("Item Name Can't Be Reapeted", MsgBoxStyle.OkOnly, MsgTitle)
                                    Exit Sub
                                End If
                            End If
                        Next
                        gridtxtitemname.Visible = False
                        msf.Col = 6

                    Else
                        gridtxtitemname.Visible = False
                        msf.Col = 6

                    End If
                End If
            End If


            ' The non-Indent query also requires ChkActInact = 0 and Approve = '1', so inactive or
            ' unapproved items are treated as not found there, while the Indent query does not
            ' filter on them.
            If cmbpotype.Text = "Indent" Then
                cmd = New SqlCommand("SELECT dbo.MstItm.ItemNmE, dbo.MstGen.Name, dbo.MstItm.CdItem, dbo.MstItm.Unit, MstGen_1.Det2Eng, dbo.MstItm.PODesc FROM dbo.MstItm INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN dbo.MstGen MstGen_1 ON dbo.MstItm.ItPGrCd = MstGen_1.MstID WHERE dbo.MstGen.MstName = 'UNIT' AND dbo.MstItm.Data = 'ITM' AND dbo.MstItm.ItemNmE = @ItemName AND MstGen_1.MstName = 'PRODUCT GROUP'", cn)
            Else
                cmd = New SqlCommand("SELECT dbo.MstItm.ItemNmE, dbo.MstGen.Name, dbo.MstItm.CdItem, dbo.MstItm.Unit, MstGen_1.Det2Eng, dbo.MstItm.PODesc, dbo.MstItm.PurUnitStock FROM dbo.MstItm INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN dbo.MstGen MstGen_1 ON dbo.MstItm.ItPGrCd = MstGen_1.MstID WHERE dbo.MstGen.MstName = 'UNIT' AND dbo.MstItm.Data = 'ITM' AND dbo.MstItm.ItemNmE = @ItemName AND MstGen_1.MstName = 'PRODUCT GROUP' AND ChkActInact=0  and MstItm.Approve='1' ", cn)
            End If
            cmd.Parameters.AddWithValue("@ItemName", gridtxtitemname.TextBox1.Text)

            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read() Then
                If Not (Convert.ToString(dr.GetValue(4)) = " ") And Not dr.IsDBNull(4) Then
                    If dr.GetString(4) = "NONE" Then
                        cn.Close()
                        MsgBox("Please Enter The Product Group Of Given Item Name In Item Master", MsgBoxStyle.OkOnly, MsgTitle)
                        msf.Col = 4
                        msf.Row = msf.Row
                        SetGridTextBox2()
                        txtdesc.Text = ""
                        Exit Sub
                    End If
                Else
                    msf.TextMatrix(msf.Row, 9) = 0
                End If
                ' This handler maps reader columns differently from the item-number one: 0 item
                ' name to column 2, 1 unit name to 6, 3 Unit to 13, and the rest as before.
                ' PurUnitStock is stored with two decimals, e.g. 12.5 becomes "12.50".
                msf.TextMatrix(msf.Row, 0) = msf.Row
                If Not (Convert.ToString(dr.GetValue(0)) = " ") And Not dr.IsDBNull(0) Then
                    msf.TextMatrix(msf.Row, 2) = dr.GetString(0)
                Else
                    msf.TextMatrix(msf.Row, 2) = ""
                End If
                If Not (Convert.ToString(dr.GetValue(1)) = " ") And Not dr.IsDBNull(1) Then
                    msf.TextMatrix(msf.Row, 6) = dr.GetString(1)
                Else
                    msf.TextMatrix(msf.Row, 6) = ""
                End If
                If Not (Convert.ToString(dr.GetValue(2)) = " ") And Not dr.IsDBNull(2) Then
                    msf.TextMatrix(msf.Row, 24) = dr.GetInt64(2)
                Else
                    msf.TextMatrix(msf.Row, 24) = ""
                End If
                If Not (Convert.ToString(dr.GetValue(3)) = " ") And Not dr.IsDBNull(3) Then
                    msf.TextMatrix(msf.Row, 13) = dr.GetString(3)
                Else
                    msf.TextMatrix(msf.Row, 13) = ""
                End If
                If Not (Convert.ToString(dr.GetValue(4)) = " ") And Not dr.IsDBNull(4) Then
                    msf.TextMatrix(msf.Row, 9) = dr.GetString(4)
                Else
                    msf.TextMatrix(msf.Row, 9) = 0
                End If
                If Not (Convert.ToString(dr.GetValue(5)) = " ") And Not dr.IsDBNull(5) Then
                    msf.TextMatrix(msf.Row, 5) = dr.GetString(5)
                Else
                    msf.TextMatrix(msf.Row, 5) = ""
                End If
                If cmbpotype.Text <> "Indent" Then
                    If Not (Convert.ToString(dr.GetValue(6)) = " ") And Not dr.IsDBNull(6) Then
                        msf.TextMatrix(msf.Row, 10) = Format(dr.GetDouble(6), "0.00")
                    Else
                        msf.TextMatrix(msf.Row, 10) = Format("", "0.00")
                    End If
                End If

            Else
                ' With no match, Indent orders carry on with the row unfilled. Other orders clear
                ' the editor text, keep it on column 4 through SetGridTextBox2, and exit before
                ' the editor is hidden.
                If cmbpotype.Text = "Indent" Then

                Else

                    cn.Close()
                    MsgBox("Please Enter Valid Item Name", MsgBoxStyle.OkOnly, MsgTitle)
                    gridtxtitemname.TextBox1.Text = ""
                    msf.Col = 4
                    SetGridTextBox2()
                    Exit Sub
                End If
            End If
            cn.Close()
            gridtxtitemname.Visible = False

            msf.Col = 5
            msf.Row = msf.Row
            v = msf.Row
            SetTextBox()

        End If
    End Sub

    ''' <summary>
    ''' Puts the caret at the start of a non-empty description: Select sets the start to 0, and the
    ''' following SelectionLength of 0 drops the selection. With "Bolt M8" (7 characters), it first
    ''' selects 5 characters from 0, then collapses to a caret at 0.
    ''' </summary>
    Private Sub txtdesc_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdesc.GotFocus
        If txtdesc.Text <> "" Then
            txtdesc.Select(0, txtdesc.TextLength - 2)
            txtdesc.SelectionLength = 0
        End If
    End Sub

    ''' <summary>
    ''' Enter commits the description to column 5 of the current row and moves to column 14, reusing
    ''' v and SetTextBox like the item handlers. It then empties the box for the next row.
    ''' </summary>
    Private Sub txtdesc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdesc.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            msf.TextMatrix(msf.Row, 5) = txtdesc.Text
            msf.Col = 14
            msf.Row = msf.Row
            v = msf.Row
            SetTextBox()
            txtdesc.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Deletes the displayed order. The steps are a month-close guard, a confirmation, a refusal
    ''' when the line status is Y, then deletepart() and a soft delete of the TrnPurchaseOrder
    ''' header.
    ''' </summary>
    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        ' d receives the rows affected by the header update; the success message and form reset
        ' happen only when it is above 0.
        d = 0
        ' ChkMonthEnd returning True for the order date in mktextboxdt blocks the delete before
        ' any connection or transaction is opened.
        If ChkMonthEnd("Purchase Order", mktextboxdt.Text) = True Then MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop) : Exit Sub
        If MsgBox("Are You Sure Want To Delete PO No." + txtpono.Text, MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
            If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
            ' The transaction lives on ConCommit; the status check below runs on the separate cn
            ' connection and is not part of it.
            Trans = ConCommit.BeginTransaction
            Try

                CmdCommit.Transaction = Trans

                ' Only the first TrnPOL row returned for the entry is read. It is keyed by
                ' entnocd, while the header update below is keyed by txtpocode.Text.
                cmd = New SqlCommand("select dbo.TrnPOL.status FROM dbo.TrnPOL INNER JOIN dbo.MstItm ON dbo.TrnPOL.CdItem = dbo.MstItm.CdItem WHERE dbo.TrnPOL.EntNo = '" + entnocd.ToString + "'", cn)

                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                If dr.Read() Then
                    If Not (Convert.ToString(dr.GetValue(0)) = " ") And Not IsDBNull(dr.GetValue(0)) Then
                        ' Status "Y" means a MIN exists for the order. Exiting here leaves the
                        ' transaction uncommitted, and the Finally block closes ConCommit, which
                        ' rolls it back on the server.
                        If dr.GetString(0) = "Y" Then
                            MsgBox("MIN Is Already Created Of PO No." + txtpono.Text + " So You Can't Delete", MsgBoxStyle.OkOnly, MsgTitle)
                            cn.Close()
                            Exit Sub
                        End If
                        cn.Close()

                        deletepart()
                        ' The header row is not removed: IsEditDel = 'D' together with the
                        ' deleting user, server time and host marks it deleted. All three branches
                        ' issue this same update and differ only in whether a status value was
                        ' found.
                        CmdCommit.CommandText = "update TrnPurchaseOrder set IsEditDel='D' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost WHERE EntNo=@EntNo"
                        CmdCommit.Parameters.Clear()
                        CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                        CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
                        CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                        CmdCommit.Connection = ConCommit
                        d = CmdCommit.ExecuteNonQuery
                    Else
                        cn.Close()
                        deletepart()
                        CmdCommit.CommandText = "update TrnPurchaseOrder set IsEditDel='D' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost WHERE EntNo=@EntNo"
                        CmdCommit.Parameters.Clear()
                        CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                        CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
                        CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                        CmdCommit.Connection = ConCommit
                        d = CmdCommit.ExecuteNonQuery

                    End If
                Else
                    cn.Close()
                    deletepart()
                    CmdCommit.CommandText = "update TrnPurchaseOrder set IsEditDel='D' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost WHERE EntNo=@EntNo"
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                    CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                    CmdCommit.Connection = ConCommit
                    d = CmdCommit.ExecuteNonQuery

                End If

                ' Commit runs before d is checked, so an update that matched no header row is
                ' still committed and simply shows no message.
                Trans.Commit()


                If d > 0 Then
                    MsgBox("Your Data Is Deleted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                    ' The inner Try isolates regeneration of the next code and series, so a
                    ' failure there only reports an error after the delete has already been
                    ' committed.
                    Try
                        clear()
                        codegenerate()
                        fillseries()
                    Catch ex As Exception
                        MsgBox("Error in New Code Generation" & Chr(13) & ex.ToString)
                    End Try

                End If

            Catch ex As Exception
                Try
                    ' Trans.Connection becomes Nothing once the transaction has been committed or
                    ' rolled back, so an exception raised after Commit does not attempt a
                    ' rollback.
                    If Not (Trans.Connection Is Nothing) Then
                        Trans.Rollback()
                    End If
                Catch exRollback As SqlException
                    If Not (Trans.Connection Is Nothing) Then
                        MsgBox("An exception of type " & exRollback.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                    End If
                End Try
                MsgBox("Data Not Deleted " & Chr(13) & "An exception of type " & ex.GetType().ToString() & " was encountered while inserting the data.")
            Finally
                ' Runs on every exit from the Try, including the early Exit Sub for status Y, so
                ' ConCommit is closed after each delete attempt that reaches the Try.
                CmdCommit.Dispose()
                ConCommit.Close()
                Trans.Dispose()
            End Try
        End If
    End Sub


End Class
End Namespace
