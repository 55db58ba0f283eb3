' Code-behind for two editable grids on the manufacturing equipment entry form, MSF2 and MSF4,
' plus the toolbar buttons. A floating editor is overlaid on the current cell: an item-number box,
' an item-name box, a numeric box, or a date mask. Pressing Enter writes the editor text into the
' cell, looks up item details when needed, and moves to the next editable column. The Set* helpers
' then re-show the matching editor there. The toolbar buttons check the URights flags before they
' call the shared new, save, delete, search, print and find routines.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_ManufacturingEquipmentEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter in the MSF2 item-number editor commits the code, then looks up the item name and rate
    ''' by exact ItemNo. On a hit, the name goes to column 4. The rate goes to column 8 only in
    ''' INSERT MODE, so rates already on a loaded row are not overwritten in edit mode.
    ''' </summary>
    Private Sub AtxtsetPNo_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtxtsetPNo.TKeyPress
        ' Only Enter (character code 13) is acted on; every other key passes through to the editor
        ' unchanged.
        If Asc(e.KeyChar) = 13 Then
            ' The typed text is written to the current cell before the lookup, so the code stays
            ' in the grid even when no item matches.
            MSF2.Text = AtxtsetPNo.TextBox1.Text
            If AtxtsetPNo.TextBox1.Text <> "" Then
                sql = "Select ItemNmE,Rate from MstItm where ItemNo=@ItemNo"
                ' The query is closed and reopened before each lookup, so a reader left open by an
                ' earlier query cannot block this one.
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNo", AtxtsetPNo.TextBox1.Text)
                dr = cmd.ExecuteReader
                If dr.Read = True Then
                    MSF2.TextMatrix(MSF2.Row, 4) = dr.GetString(0)
                    If lblmode.Text = "INSERT MODE" Then
                        ' A blank or NULL rate is stored as "0", so column 8 always holds a number
                        ' after an insert-mode lookup.
                        If Convert.ToString(dr.GetValue(1)) <> " " And dr.IsDBNull(1) = False Then
                            MSF2.TextMatrix(MSF2.Row, 8) = dr.GetDouble(1).ToString
                        Else
                            MSF2.TextMatrix(MSF2.Row, 8) = "0"
                        End If
                    End If
                End If
                cn.Close()
            End If

            ' MSF2 moves through columns 2, 4, 6, 8 and 10, then wraps to column 2 of the next
            ' row. The row number is written into column 0 when leaving column 2.
            If MSF2.Col = 2 Then
                MSF2.TextMatrix(MSF2.Row, 0) = MSF2.Row
                MSF2.Col = 4
            ElseIf MSF2.Col = 4 Then
                MSF2.Col = 6
            ElseIf MSF2.Col = 6 Then
                MSF2.Col = 8
            ElseIf MSF2.Col = 8 Then
                MSF2.Col = 10
            ElseIf MSF2.Col = 10 Then
                ' A row is appended only when the cursor is on the last row. For example, with
                ' Rows = 5 and Row = 4, Rows becomes 6 and the cursor moves to row 5, column 2.
                If MSF2.Row = MSF2.Rows - 1 Then MSF2.Rows = MSF2.Rows + 1
                MSF2.Row = MSF2.Row + 1
                MSF2.Col = 2
            End If
            ' The editor is chosen by the new column: the item-number box for 2, the item-name box
            ' for 4, and the numeric box for the rest.
            If MSF2.Col = 2 Then
                SetATextBoxPNo()
            ElseIf MSF2.Col = 4 Then
                SetATextBox()
            Else : SetTextBox()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the item-number handler, keyed by exact item name: a match fills the item number
    ''' into column 2 and, in INSERT MODE, the rate into column 8.
    ''' </summary>
    Private Sub Atxtset_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Atxtset.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF2.Text = Atxtset.TextBox1.Text
            If Atxtset.TextBox1.Text <> "" Then ''-----------it used for if user selected item from the help and press the enter key
                sql = "Select ItemNo,Rate from MstItm where ItemNmE=@ItemNmE"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNmE", Atxtset.TextBox1.Text)
                dr = cmd.ExecuteReader
                If dr.Read = True Then
                    MSF2.TextMatrix(MSF2.Row, 2) = dr.GetString(0)
                    If lblmode.Text = "INSERT MODE" Then
                        If Convert.ToString(dr.GetValue(1)) <> " " And dr.IsDBNull(1) = False Then
                            MSF2.TextMatrix(MSF2.Row, 8) = dr.GetDouble(1).ToString
                        Else
                            MSF2.TextMatrix(MSF2.Row, 8) = "0"
                        End If
                    End If
                End If
                cn.Close()
            ElseIf MSF2.TextMatrix(MSF2.Row, 2) = "" And Atxtset.TextBox1.Text = "" Then
                tc1.Focus()
                Exit Sub
            End If

            If MSF2.Col = 2 Then
                MSF2.Col = 4
            ElseIf MSF2.Col = 4 Then
                ' Here the row number is stamped when leaving column 4, not column 2, because this
                ' editor is reached after the item-number column.
                MSF2.TextMatrix(MSF2.Row, 0) = MSF2.Row
                MSF2.Col = 6
            ElseIf MSF2.Col = 6 Then
                MSF2.Col = 8
            ElseIf MSF2.Col = 8 Then
                MSF2.Col = 10
            ElseIf MSF2.Col = 10 Then
                If MSF2.Row = MSF2.Rows - 1 Then MSF2.Rows = MSF2.Rows + 1
                MSF2.Row = MSF2.Row + 1
                MSF2.Col = 2
            End If
            If MSF2.Col = 2 Then
                SetATextBoxPNo()
            ElseIf MSF2.Col = 4 Then
                SetATextBox()
            Else : SetTextBox()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Numeric editor for the MSF2 columns that are not lookups. It commits on Enter and uses the
    ''' same column cycle, with no database access.
    ''' </summary>
    Private Sub txtset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtset.KeyPress
        ' The key is passed through onlynumber and replaced with the character it returns, so
        ' filtering happens before the Enter check.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtset))
        If Asc(e.KeyChar) = 13 Then
            MSF2.Text = txtset.Text
            If MSF2.Col = 2 Then
                MSF2.Col = 4
            ElseIf MSF2.Col = 4 Then
                MSF2.Col = 6
            ElseIf MSF2.Col = 6 Then
                MSF2.Col = 8
            ElseIf MSF2.Col = 8 Then
                MSF2.Col = 10
            ElseIf MSF2.Col = 10 Then
                If MSF2.Row = MSF2.Rows - 1 Then MSF2.Rows = MSF2.Rows + 1
                MSF2.Row = MSF2.Row + 1
                MSF2.Col = 2
                ' The item-number editor is cleared before the new row starts, so the previous
                ' row's code is not shown again.
                AtxtsetPNo.TextBox1.Text = ""
            End If
            If MSF2.Col = 2 Then
                SetATextBoxPNo()
            ElseIf MSF2.Col = 4 Then
                SetATextBox()
            Else : SetTextBox()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each overlay editor hides itself when focus leaves it, so only the editor of the active cell
    ''' stays visible.
    ''' </summary>
    Private Sub AtxtsetPNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtsetPNo.Leave
        AtxtsetPNo.Visible = False
    End Sub
    Private Sub Atxtset_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset.Leave
        Atxtset.Visible = False
    End Sub
    Private Sub txtset_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset.Leave
        txtset.Visible = False
    End Sub

    ''' <summary>
    ''' MSF4 item-number lookup. It joins the item to its purchase unit, taking the unit name from
    ''' MstGen rows whose MstName is 'UNIT'. An item whose unit has no such row is treated as not
    ''' found.
    ''' </summary>
    Private Sub AtxtsetPINo_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtxtsetPINo.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF4.Text = AtxtsetPINo.TextBox1.Text
            If AtxtsetPINo.TextBox1.Text <> "" Then
                sql = "SELECT MstItm.ItemNmE, MstGen.Name,CdITEM FROM MstItm INNER JOIN MstGen ON MstItm.PurchaseUnit = MstGen.MstID " & _
                    "WHERE MstItm.ItemNo = @ItemNo AND MstGen.MstName = 'UNIT'"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNo", AtxtsetPINo.TextBox1.Text)
                dr = cmd.ExecuteReader
                If dr.Read = True Then
                    MSF4.TextMatrix(MSF4.Row, 4) = dr.GetString(0)
                    MSF4.TextMatrix(MSF4.Row, 6) = dr.GetString(1)
                    ' Column 12 holds the item's CdITEM code, read as a 64-bit integer, alongside
                    ' the visible name and unit.
                    MSF4.TextMatrix(MSF4.Row, 12) = dr.GetInt64(2)
                    ' On a match the column jumps to 6, so the switch below moves on to column 8.
                    ' For example, from column 2 a found item lands on column 8, skipping the name
                    ' and unit columns that were just filled.
                    MSF4.Col = 6
                End If
                cn.Close()
            End If
            ' MSF4 moves through columns 2, 4, 6, 8 and 14. From 14 it moves down a row, and the
            ' column stays at 14, so the date mask editor is shown again on the new row.
            If MSF4.Col = 2 Then
                MSF4.TextMatrix(MSF4.Row, 0) = MSF4.Row
                MSF4.Col = 4
            ElseIf MSF4.Col = 4 Then
                MSF4.Col = 6
            ElseIf MSF4.Col = 6 Then
                MSF4.TextMatrix(MSF4.Row, 0) = MSF4.Row
                MSF4.Col = 8
            ElseIf MSF4.Col = 8 Then
                MSF4.Col = 14
            ElseIf MSF4.Col = 14 Then
                If MSF4.Row = MSF4.Rows - 1 Then MSF4.Rows = MSF4.Rows + 1
                MSF4.Row = MSF4.Row + 1
            End If
            If MSF4.Col = 2 Then
                SetATextBoxPINo()
            ElseIf MSF4.Col = 4 Then
                SetATextBox1()
            ElseIf MSF4.Col = 14 Then
                SetMaskTextBox1()
            Else : SetTextBox1()
            End If
        End If
    End Sub
    ''' <summary>
    ''' MSF4 item-name lookup. A match fills the item number, unit and CdITEM code for the current
    ''' row.
    ''' </summary>
    Private Sub Atxtset1_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Atxtset1.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF4.Text = Atxtset1.TextBox1.Text
            If Atxtset1.TextBox1.Text <> "" Then ''-----------it used for if user selected item from the help and press the enter key
                sql = "SELECT MstItm.ItemNo, MstGen.Name,CdITEM FROM MstItm INNER JOIN MstGen ON MstItm.PurchaseUnit = MstGen.MstID " & _
                    "WHERE MstItm.ItemNmE = @ItemNmE AND MstGen.MstName = 'UNIT'"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNmE", Atxtset1.TextBox1.Text)
                dr = cmd.ExecuteReader
                If dr.Read = True Then
                    MSF4.TextMatrix(MSF4.Row, 2) = dr.GetString(0)
                    MSF4.TextMatrix(MSF4.Row, 6) = dr.GetString(1)
                    MSF4.TextMatrix(MSF4.Row, 12) = dr.GetInt64(2)
                End If
                cn.Close()
                ' Column 6 is set after any non-empty name, whether or not it matched, so the
                ' switch then advances to column 8.
                MSF4.Col = 6
            ElseIf MSF4.TextMatrix(MSF4.Row, 2) = "" And Atxtset1.TextBox1.Text = "" Then
                txtremark.Focus()
                Exit Sub
            End If

            If MSF4.Col = 2 Then
                MSF4.Col = 4
            ElseIf MSF4.Col = 4 Then
                MSF4.TextMatrix(MSF4.Row, 0) = MSF4.Row
                MSF4.Col = 6
            ElseIf MSF4.Col = 6 Then
                MSF4.TextMatrix(MSF4.Row, 0) = MSF4.Row
                MSF4.Col = 8
            ElseIf MSF4.Col = 8 Then
                MSF4.Col = 14
            ElseIf MSF4.Col = 14 Then
                If MSF4.Row = MSF4.Rows - 1 Then MSF4.Rows = MSF4.Rows + 1
                MSF4.Row = MSF4.Row + 1
            End If
            If MSF4.Col = 2 Then
                SetATextBoxPINo()
            ElseIf MSF4.Col = 4 Then
                SetATextBox1()
            ElseIf MSF4.Col = 14 Then
                SetMaskTextBox1()
            Else : SetTextBox1()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Numeric editor for MSF4. It applies the same onlynumber filter and column cycle as the MSF2
    ''' numeric editor.
    ''' </summary>
    Private Sub txtset1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtset1.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtset1))
        If Asc(e.KeyChar) = 13 Then
            MSF4.Text = txtset1.Text
            If MSF4.Col = 2 Then
                MSF4.Col = 4
            ElseIf MSF4.Col = 4 Then
                MSF4.Col = 6
            ElseIf MSF4.Col = 6 Then
                MSF4.Col = 8
            ElseIf MSF4.Col = 8 Then
                MSF4.Col = 14
            ElseIf MSF4.Col = 14 Then
                If MSF4.Row = MSF4.Rows - 1 Then MSF4.Rows = MSF4.Rows + 1
                MSF4.Row = MSF4.Row + 1
            End If
            If MSF4.Col = 2 Then
                SetATextBoxPINo()
            ElseIf MSF4.Col = 4 Then
                SetATextBox1()
            ElseIf MSF4.Col = 14 Then
                SetMaskTextBox1()
            Else : SetTextBox1()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Date mask editor for MSF4 column 14. It rejects a date earlier than the form's ME start
    ''' date.
    ''' </summary>
    Private Sub mtbdate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbdate.KeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF4.Text = mtbdate.Text
            Dim entDate, startDate As Date
            ' The check runs only when both texts parse as dates, so a blank or partial date
            ' passes and is committed as typed.
            If Date.TryParse(mtbdate.Text, entDate) AndAlso Date.TryParse(mtbmestartdate.Text, startDate) AndAlso entDate < startDate Then
                MsgBox("MEStartDate is smaller Then Date, so Enter Date Must Be Greter MEStartDate")
                ' On rejection the cursor stays on column 14 of the same row, and the mask editor
                ' is re-shown for correction.
                MSF4.Row = MSF4.Row
                MSF4.Col = 14
                SetMaskTextBox1()
                Exit Sub
            End If
            If MSF4.Col = 2 Then
                MSF4.Col = 4
            ElseIf MSF4.Col = 4 Then
                MSF4.Col = 6
            ElseIf MSF4.Col = 6 Then
                MSF4.Col = 8
            ElseIf MSF4.Col = 8 Then
                MSF4.Col = 14
            ElseIf MSF4.Col = 14 Then
                ' This is the one MSF4 path that wraps to column 2 on the next row and clears the
                ' item-number editor, starting a fresh entry line.
                If MSF4.Row = MSF4.Rows - 1 Then MSF4.Rows = MSF4.Rows + 1
                MSF4.Row = MSF4.Row + 1
                MSF4.Col = 2
                AtxtsetPINo.TextBox1.Text = ""
            End If
            If MSF4.Col = 2 Then
                SetATextBoxPINo()
            ElseIf MSF4.Col = 4 Then
                SetATextBox1()
            ElseIf MSF4.Col = 14 Then
                SetMaskTextBox1()
            Else : SetTextBox()
            End If
        End If
    End Sub
    Private Sub AtxtsetPINo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtsetPINo.Leave
        AtxtsetPINo.Visible = False
    End Sub
    Private Sub Atxtset1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset1.Leave
        Atxtset1.Visible = False
    End Sub
    Private Sub txtset1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset1.Leave
        txtset1.Visible = False
    End Sub
    Private Sub mtbdate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mtbdate.Leave
        mtbdate.Visible = False
    End Sub
    ''' <summary>
    ''' Each date picker copies its text into the matching masked box, then moves focus along the
    ''' chain: start date to end date (if enabled) to expected completion date.
    ''' </summary>
    Private Sub dtpmestartdate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpmestartdate.ValueChanged
        mtbmestartdate.Text = dtpmestartdate.Text
        If mtbmeenddate.Enabled = True Then
            mtbmeenddate.Focus()
        Else : mtbexpcompdate.Focus()
        End If
    End Sub
    Private Sub dtpmeenddate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpmeenddate.ValueChanged
        mtbmeenddate.Text = dtpmeenddate.Text
        mtbexpcompdate.Focus()
    End Sub
    Private Sub dtpexpcompdate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpexpcompdate.ValueChanged
        mtbexpcompdate.Text = dtpexpcompdate.Text
    End Sub

    ''' <summary>
    ''' The paint handlers hand the form and each panel or group box to the shared repaint helpers
    ''' on every paint.
    ''' </summary>
    Private Sub Frm_ManufacturingEquipmentEntry_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Me.Panel1)
    End Sub
    Private Sub ItemList_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ItemList.Paint
        GropboxRePaint(Me.ItemList)
    End Sub
    Private Sub IssueDetail_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles IssueDetail.Paint
        GropboxRePaint(IssueDetail)
    End Sub
    Private Sub ConsumableItem_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ConsumableItem.Paint
        GropboxRePaint(ConsumableItem)
    End Sub
    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Me.Panel2)
    End Sub
    Private Sub Panel9_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel9.Paint
        GropboxRePaint(Me.Panel9)
    End Sub
    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Me.Panel4)
    End Sub
    Private Sub Panel10_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel10.Paint
        GropboxRePaint(Me.Panel10)
    End Sub
    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Me.Panel5)
    End Sub
    ''' <summary>
    ''' New resets the form through NewData and defaults the start date to ServerDateTime. Save is
    ''' enabled only if the user has Add rights.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        NewData()
        gridtxtentno.Visible = False
        mtbmestartdate.Text = Convert.ToString(ServerDateTime)
        btnsave1.Enabled = IIf(URights.Add = False, False, True)
    End Sub
    ''' <summary>
    ''' Save re-checks rights by mode: Add in INSERT MODE, Edit otherwise. If the right is missing,
    ''' the form is reset with NewData and nothing is saved.
    ''' </summary>
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = False, False, True)
        Else : btnsave1.Enabled = IIf(URights.Edit = False, False, True)
        End If
        If btnsave1.Enabled = False Then NewData()
        If btnsave1.Enabled = False Then : Exit Sub
        Else : SaveData()
        End If

    End Sub
    ''' <summary>
    ''' Delete needs an end date: text that trims to the bare separators "/  /" counts as empty. It
    ''' also needs ChkMonthEnd to report that the month is still open.
    ''' </summary>
    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        If mtbmeenddate.Text.Trim = "/  /" Then
            MsgBox("Please Enter End Date First")
            mtbmeenddate.Focus()
        ElseIf ChkMonthEnd("Equipment Entry", mtbmeenddate.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
        Else : DeleteData()
        End If
    End Sub
    ''' <summary>
    ''' Search shows Panel2 over the form at the top-left corner, hides the entry labels, and
    ''' enables the date range filter by default.
    ''' </summary>
    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        Panel2.Visible = True
        lbltitle.Visible = False
        lblmode.Visible = False
        lblsearch.Visible = True
        chkdeleterow.Visible = False
        ' Setting Rows to 1 and then 2 drops all earlier results and leaves one empty row under
        ' the header.
        MSFSrch.Rows = 1
        MSFSrch.Rows = 2
        txtscrapper.Hide()
        lblscrapper.Hide()
        Panel2.Top = -1
        Panel2.Left = -1
        SetFromToDate()
        chkstartdt.Checked = True
        Panel4.Enabled = True
        lblfrom.Enabled = True
        dtpfrom.Enabled = True
        lblto.Enabled = True
        dtpto.Enabled = True
        ' Save and delete are enabled according to Edit and Del rights, because a record opened
        ' from search can only be changed, not added.
        btnsave1.Enabled = IIf(URights.Edit = False, False, True)
        btndelete1.Enabled = IIf(URights.Del = False, False, True)
    End Sub
    ''' <summary>
    ''' Print runs PrintData only when the user has Printing rights, and the button's enabled state
    ''' reflects that check.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        btnprint1.Enabled = IIf(URights.Printing = False, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        Else : PrintData()
        End If
    End Sub
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Find builds the search query from the filters and sort options, then calls findrecords. The
    ''' query is assigned to cmd just before that call.
    ''' </summary>
    Private Sub btnfind1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind1.Click
        Dim dtfrom, dtto As String
        Dim qrytxt As String = ""
        ' Both ends of the range are formatted as day, abbreviated month name and four-digit year,
        ' then embedded as string literals in the BETWEEN clause.
        dtfrom = VB6.Format(dtpfrom.Value, "dd/mmm/yyyy")
        dtto = VB6.Format(dtpto.Value, "dd/mmm/yyyy")
        ' Rows with a NULL data flag are stamped 'Inv' first, so they match the Inv filter below
        ' instead of being excluded from every search.
        cn1.Execute("Update TrnEQP set data='Inv' Where data is null")
        '''''''''''''SELECT QUERY WITH A DYNAMIC WHERE CLAUSE WHICH IS ALWAYS 1=1 AS IT IS NOT AFECTED THE ORIGINAL CONDITION..  
        If Soft_Type = "ACC" Then
            ' Soft_Type "ACC" limits results to 'Acc' rows; any other value limits them to 'Inv'
            ' rows.
            qrytxt = " And TrnEQP.data='Acc' "
        Else : qrytxt = " And TrnEQP.data='Inv' "
        End If

        ' Only rows with IsEditDel = 'C' for the current branch are listed. The leading 1 = 1 lets
        ' each later filter be appended with " And".
        sql = "SELECT TrnEQP.Series, TrnEQP.DocNo, TrnEQP.EQPNo, MstItm.ItemNmE, TrnEQP.Qty, TrnEQP.StartDt, TrnEQP.EndDt, TrnEQP.ExpCompDt, TrnEQP.EntNo " & _
            "FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE 1 = 1 AND TrnEQP.IsEditDel = 'C' AND TrnEQP.Branchno = '" & branchno.ToString & "'" & _
            qrytxt.ToString & ""

        ' The date filter applies only while chkstartdt is checked. If both picker texts are
        ' empty, a message is shown and the filter is left out.
        If chkstartdt.Checked = True Then
            If dtpfrom.Text = "" And dtpto.Text = "" Then
                MsgBox("First Insert The From & To Date !!! ")
            Else : sql = sql + " And StartDt BETWEEN '" + dtfrom.ToString + "' AND '" + dtto.ToString + "'"
            End If
        End If

        ' Each number or name filter adds its parameter placeholder only when its box has text.
        ' Parameters are added under the same condition below, so placeholders and values always
        ' match.
        If gridtxtsrcheqpno.TextBox1.Text <> "" Then
            sql = sql + " And EQPNo = @EQPNo"
        End If
        If Gridtxtsrcheqpnm.TextBox1.Text <> "" Then
            sql = sql + " And EQPNm = @EQPNm"
        End If

        ' Results are always ordered by DocNo first, then by the column chosen with the radio
        ' buttons.
        sql = sql + " Order By TrnEQP.DocNo,"

        If rbeqpno.Checked = True Then
            sql = sql + "EQPNo"
        ElseIf rbeqpname.Checked = True Then
            sql = sql + "EQPNm"
        ElseIf rbstartdt.Checked = True Then
            sql = sql + "StartDt"
        End If

        ' Desc is appended once at the end, so under SQL rules it applies only to the chosen
        ' second sort key, not to DocNo.
        If rbdescending.Checked = True Then
            sql = sql + " Desc"
        End If
        cmd = New SqlCommand(sql, cn)
        If gridtxtsrcheqpno.TextBox1.Text <> "" Then
            cmd.Parameters.AddWithValue("@EQPNo", gridtxtsrcheqpno.TextBox1.Text)
        End If
        If Gridtxtsrcheqpnm.TextBox1.Text <> "" Then
            cmd.Parameters.AddWithValue("@EQPNm", Gridtxtsrcheqpnm.TextBox1.Text)
        End If
        findrecords()
    End Sub
End Class
End Namespace
