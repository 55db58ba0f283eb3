' Resets the item master form to a blank insert state, moves keyboard focus between its fields on
' Enter, and manages a flex grid of parties linked to the item. Parties are entered through the
' floating Atxtset picker: Enter writes the picked name into the current cell, rejects a name
' already in another row, fills the city from MstLedger and moves down a row. fillgrid1 reloads
' the grid from MstItmL joined to MstLedger for the item code in txtcode, and SelectRecordDelete
' removes unsaved rows locally or deletes saved ones by AutoNo before reloading. Grid columns hold
' a row number, party name, city and AutoNo. All database work shares the cn, cmd, sql and reader
' fields, and each query closes cn before opening it so a connection left open elsewhere does not
' make Open throw.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm106_Itemmaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears every entry field and puts the form in insert mode. fillgrid runs before getcode, so
    ''' txtcode is still empty while it runs and holds the new code afterwards. The SelectedIndex
    ''' and Items(0) lines throw if those combo boxes have no items.
    ''' </summary>
    Private Sub newdata()
        lblstock.Text = ""
        txtaliase.Text = ""
        txtpcs.Text = ""
        txtcode.Text = ""
        txtdesc.Text = ""
        txthsncode.Text = ""
        txtitemnamee.Text = ""
        txtsize.Text = ""
        txtitemno.Text = ""
        txtmaxqty.Text = ""
        txtminqty.Text = ""
        txtpurrate.Text = ""
        txtsalerate.Text = ""
        txtbarcode.Text = ""
        combounit.TextBox1.Text = ""
        Gridtxt1.TextBox1.Text = ""
        Gridtxtbrand.TextBox1.Text = ""
        Gridtxtdept.TextBox1.Text = ""
        Gridtxtloc.TextBox1.Text = ""
        Gridtxtprodgrp.TextBox1.Text = ""
        Gridtxttaxgrp.TextBox1.Text = ""
        gridtxtalternativeitem.TextBox1.Text = ""
        Gridtxtpurchaseunit.TextBox1.Text = ""
        txtimgfilenm.Text = ""
        txtweight.Text = ""
        cmbitemcategory.Text = ""
        txtdrawingno.Text = ""
        txtpodesc.Text = ""
        cbdisc.SelectedIndex = 0
        ' Overrides the blank Text set a few lines above, so the category ends on the first entry
        ' rather than empty.
        cmbitemcategory.SelectedIndex = 0
        txtdisc.Text = ""
        txtreorderlvl.Text = ""
        txtrate.Text = ""
        cbstopsale.Checked = False
        cbmaintstock.Checked = False
        lblmode.Text = "INSERT MODE"
        fillgrid()

        ' The new code in txtcode is also the key fillgrid1 later uses to load parties for this
        ' item.
        txtcode.Text = getcode()
        ' Each picker control gets gridvis called after its text is cleared.
        Gridtxt1.gridvis()
        Gridtxtbrand.gridvis()
        Gridtxtdept.gridvis()
        Gridtxtloc.gridvis()
        Gridtxtprodgrp.gridvis()
        Gridtxttaxgrp.gridvis()
        gridtxtalternativeitem.gridvis()
        Gridtxtpurchaseunit.gridvis()
        combounit.gridvis()

        txtlength.Text = ""
        txtwidth.Text = ""
        txtheight.Text = ""
        txtprodunit.Text = ""

        cbmaintstock.Checked = False

        chkactiveinactive.Checked = False
        cbstopsale.Checked = False
        chkalldepartment.Checked = False

        ' Unlike the other check boxes, this one defaults to checked for a new item.
        chkinspe.Checked = True

        chkdailyreport.Checked = False
        chkweeklyreport.Checked = False
        chkmonthlyreport.Checked = False

        cmbpoqty.Text = cmbpoqty.Items(0).ToString
        txtpoqty.Text = "0.00"
        cmbinwardqty.Text = cmbinwardqty.Items(0).ToString
        txtinwardqty.Text = "0.00"

        txtitemno.Focus()
        ' Shrinking to one row drops all party rows, keeping only the header; growing back to two
        ' leaves one empty row for the first entry.
        MSF.Rows = 1
        MSF.Rows = 2
        chkMaxQty.Checked = False
        ' Only when the menu item's Tag is "104" is the max-quantity check box enabled. Inside
        ' that case, the fields below are re-enabled only when ADminlog is False and enggoff is 0;
        ' otherwise their Enabled state is left as it was.
        If MenuItm.Tag = "104" Then
            chkMaxQty.Enabled = True
            If ADminlog = False And enggoff = 0 Then
                txtitemno.Enabled = True
                txthsncode.Enabled = True
                txtitemnamee.Enabled = True
                txtaliase.Enabled = True

                txtwidth.Enabled = True
                txtheight.Enabled = True

                Gridtxtprodgrp.Enabled = True
                combounit.Enabled = True
                txtlength.Enabled = True
                txtpcs.Enabled = True
                txtweight.Enabled = True
                Gridtxtpurchaseunit.Enabled = True
                cmbitemcategory.Enabled = True
                txtbarcode.Enabled = True
                Gridtxt1.Enabled = True
                Gridtxtbrand.Enabled = True

                cbmaintstock.Enabled = True
                chkactiveinactive.Enabled = True
                cbstopsale.Enabled = True
                chkalldepartment.Enabled = True
                chkinspe.Enabled = True
                chkdailyreport.Enabled = True
                chkweeklyreport.Enabled = True
                chkmonthlyreport.Enabled = True
            End If
        End If
    End Sub
    Private Sub exitform()
        Me.Close()
    End Sub

    ''' <summary>
    ''' The typed character is replaced by whatever key code onlynum returns. If that code is 13
    ''' (Enter), focus moves on to the weight field.
    ''' </summary>
    Private Sub txtpcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpcs.KeyPress
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = 13 Then
            txtweight.Focus()
        End If
    End Sub

    Private Sub txtsize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsize.KeyPress
        If Asc(e.KeyChar) = 13 Then
            cmbitemcategory.Focus()
        End If
    End Sub

    Private Sub cmbitemcategory_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbitemcategory.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtbarcode.Focus()
        End If
    End Sub

    Private Sub Gridtxtdept_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtdept.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtminqty.Focus()
        End If
    End Sub

    Private Sub txtminqty_KeyPress_1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtminqty.KeyPress
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = 13 Then
            txtmaxqty.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Val reads only the leading number, and an empty box reads as 0. With min 10 and max 5, the
    ''' message shows and focus stays here. With max 10 and min 10, focus goes to the drawing number
    ''' if IsApproveItem is set, otherwise to the reorder level.
    ''' </summary>
    Private Sub txtmaxqty_KeyPress_1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmaxqty.KeyPress
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = 13 Then
            If Val(txtmaxqty.Text) >= Val(txtminqty.Text) Then
                If IsApproveItem Then
                    txtdrawingno.Focus()
                Else
                    txtreorderlvl.Focus()
                End If
            Else
                MsgBox("Enter Maximum Quantity >= Minimum Quantity ")
                txtmaxqty.Focus()
            End If
        End If
    End Sub

    Private Sub txtreorderlvl_KeyPress_1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtreorderlvl.KeyPress
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = 13 Then
            txtrate.Focus()
        End If
    End Sub

    Private Sub txtdrawingno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdrawingno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            cbdisc.Focus()
        End If
    End Sub

    Private Sub cbdisc_KeyPress_1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbdisc.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtdisc.Focus()
        End If
    End Sub

    Private Sub txtdisc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdisc.KeyPress
        If Asc(e.KeyChar) = 13 Then
            cbmaintstock.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shared by several check boxes. Enter sends a Tab keystroke, so focus follows the form's tab
    ''' order instead of a fixed target.
    ''' </summary>
    Private Sub cbmaintstock_KeyPress_1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbmaintstock.KeyPress, cbstopsale.KeyPress, chkactiveinactive.KeyPress, chkalldepartment.KeyPress, chkinspe.KeyPress, chkdailyreport.KeyPress, chkweeklyreport.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{Tab}")
        End If
    End Sub


    Private Sub txtimgfilenm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtimgfilenm.KeyPress
        If Asc(e.KeyChar) = 13 Then
            tc1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter leaves the text fields and places the grid on its first data cell, the party-name
    ''' column. SetATextBox is then called for that cell.
    ''' </summary>
    Private Sub txtpodesc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpodesc.KeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF.Focus()
            MSF.Row = 1
            MSF.Col = 1
            Call SetATextBox()
        End If
    End Sub

    Private Sub txtdesc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdesc.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtpodesc.Focus()
        End If
    End Sub


    Private Sub txtaliase_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtaliase.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtlength.Focus()
        End If
    End Sub

    Private Sub gridtxtsecondaryitem_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then
            gridtxtalternativeitem.gridvis()
            combounit.Focus()
        End If
    End Sub


    Private Sub txtsiunit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then
            combounit.Focus()
        End If
    End Sub

    Private Sub BtnBrowse_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenFileDialog1.ShowDialog()

    End Sub


    ''' <summary>
    ''' Runs only when the user confirms a file. The chosen path goes into txtimgfilenm, whose
    ''' TextChanged handler then loads the picture.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        txtimgfilenm.Text = OpenFileDialog1.FileName.ToString()
        txtimgfilenm.Focus()
    End Sub

    ''' <summary>
    ''' Any edit, typed or from the file dialog, points the picture box at the new path. It then
    ''' loads from that location.
    ''' </summary>
    Private Sub txtimgfilenm_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtimgfilenm.TextChanged
        PictureBox1.ImageLocation = txtimgfilenm.Text
    End Sub

    ''' <summary>
    ''' Commits the picker's text to the current grid cell. An empty name is refused only while the
    ''' grid has a single data row (Rows &lt;= 2). With more rows, an empty entry ends grid input
    ''' and moves focus to the save button.
    ''' </summary>
    Private Sub Atxtset_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Atxtset.TKeyPress
        If (Asc(e.KeyChar) = Keys.Enter) Then
            If (Asc(e.KeyChar) = Keys.Enter) Then
                MSF.Text = Atxtset.TextBox1.Text
                If Atxtset.TextBox1.Text = "" And MSF.Rows <= 2 Then
                    MsgBox("Please Enter The Party Name !!!", MsgBoxStyle.OkOnly, MsgTitle)
                    MSF.Row = MSF.Row
                    MSF.Col = 1
                    Call SetATextBox()
                    Exit Sub
                End If
                If Not Atxtset.TextBox1.Text = "" Then
                    Dim a As String
                    a = ""
                    Dim i As Integer = 1
                    ' The loop checks rows 1 to Rows-2, which excludes the trailing blank row.
                    ' With Rows = 4, rows 1 and 2 are compared. A match on the current row itself
                    ' is not a repeat.
                    For i = 1 To (MSF.Rows - 2)
                        a = MSF.get_TextMatrix(i, 1)
                        If MSF.get_TextMatrix(MSF.Row, 1) = a Then
                            If i = MSF.Row Then
                            Else
                                MsgBox("Party Name Can't Be Reapeted", MsgBoxStyle.OkOnly, MsgTitle)
                                MSF.Row = MSF.Row
                                MSF.Col = 1
                                Call SetATextBox()
                                Exit Sub
                            End If
                        End If
                    Next i
                    ' The city is looked up from the ledger by exact party name. Column 2 is
                    ' written only when a row comes back with a non-null city, so otherwise it
                    ' keeps its previous text.
                    sql = "select City from MstLedger where ledNme=@ledNme"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@ledNme", Atxtset.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read AndAlso Not dr.IsDBNull(0) Then
                        MSF.set_TextMatrix(MSF.Row, 2, dr.GetString(0))
                    End If
                    cn.Close()
                    ' Column 0 shows the row's own index as its serial number.
                    MSF.set_TextMatrix(MSF.Row, 0, MSF.Row)

                    If MSF.Col = 1 Then
                        ' Typing on the last row appends a blank row first, so the move down
                        ' always lands inside the grid. With Rows = 3 and Row = 2, Rows becomes 4
                        ' and Row becomes 3.
                        If MSF.Row = MSF.Rows - 1 Then
                            MSF.Rows = MSF.Rows + 1
                        End If
                        MSF.Row = MSF.Row + 1
                        MSF.Col = 1
                    End If
                    Call SetATextBox()
                Else
                    Atxtset.Visible = False
                    btnsave1.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sizes the picker to its list: a = (rows + 3) * 20, capped at 165. With 2 rows, a = 100, so
    ''' the grid is 60 and the control is 80. With 6 rows, a = 180, so the sizes stay at 165 and
    ''' 140. With no rows, a = 60, giving 20 and 40.
    ''' </summary>
    Private Sub Atxtset_TTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset.TTextChanged
        Dim a As Integer

        a = Convert.ToInt32(Atxtset.DataGridView1.Rows.Count + 3) * 20
        Atxtset.DataGridView1.Visible = True
        If a > 165 Then
            Atxtset.Height = 165
            Atxtset.DataGridView1.Height = 140
        Else
            Atxtset.DataGridView1.Height = a - 40
            Atxtset.Height = a - 20
        End If

    End Sub

    Private Sub Atxtset_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset.Leave
    End Sub

    ''' <summary>
    ''' While delete mode is off, clicking a party-name cell calls SetATextBox. Clicks on other
    ''' columns, or any click in delete mode, do nothing.
    ''' </summary>
    Private Sub MSF_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.ClickEvent
        If chkdelete.Checked = False Then
            If MSF.Col = 1 Then
                Call SetATextBox()
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Same rule as a click, but for Enter (key code 13) pressed on the grid.
    ''' </summary>
    Private Sub MSF_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent
        If chkdelete.Checked = False Then
            If e.keyAscii = 13 Then
                If MSF.Col = 1 Then
                    Call SetATextBox()
                End If
            End If
        Else
        End If
    End Sub
    ''' <summary>
    ''' Fields change colour with focus: go_txt while focused and lo_txt after leaving. The
    ''' Enter/Leave pairs below repeat this per control.
    ''' </summary>
    Private Sub txtminqty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtminqty.Enter
        txtminqty.BackColor = go_txt
    End Sub

    Private Sub txtminqty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtminqty.Leave
        txtminqty.BackColor = lo_txt
    End Sub
    Private Sub txtmaxqty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmaxqty.Leave
        txtmaxqty.BackColor = lo_txt
    End Sub

    Private Sub txtmaxqty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmaxqty.Enter
        txtmaxqty.BackColor = go_txt
    End Sub

    Private Sub txtreorderlvl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtreorderlvl.Enter
        txtreorderlvl.BackColor = go_txt
    End Sub

    Private Sub txtreorderlvl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtreorderlvl.Leave
        txtreorderlvl.BackColor = lo_txt
    End Sub
    Private Sub txtdrawingno_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdrawingno.Leave
        txtdrawingno.BackColor = lo_txt
    End Sub

    Private Sub txtdrawingno_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdrawingno.Enter
        txtdrawingno.BackColor = go_txt
    End Sub

    Private Sub cbdisc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbdisc.Enter
        cbdisc.BackColor = go_txt
    End Sub

    Private Sub cbdisc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbdisc.Leave
        cbdisc.BackColor = lo_txt
    End Sub

    Private Sub txtdisc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdisc.Leave
        txtdisc.BackColor = lo_txt
    End Sub

    Private Sub txtdisc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdisc.Enter
        txtdisc.BackColor = go_txt
    End Sub


    Private Sub txtimgfilenm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtimgfilenm.Enter
        txtimgfilenm.BackColor = go_txt
    End Sub

    Private Sub txtimgfilenm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtimgfilenm.Leave
        txtimgfilenm.BackColor = lo_txt
    End Sub

    Private Sub txtpodesc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpodesc.Enter
        txtpodesc.BackColor = go_txt
    End Sub

    Private Sub txtpodesc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpodesc.Leave
        txtpodesc.BackColor = lo_txt
    End Sub

    Private Sub txtsize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsize.Enter
        txtsize.BackColor = go_txt
    End Sub

    Private Sub txtsize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsize.Leave
        txtsize.BackColor = lo_txt
    End Sub

    Private Sub txtlength_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtlength.Enter
        txtlength.BackColor = go_txt
    End Sub

    Private Sub txtlength_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtlength.Leave
        txtlength.BackColor = lo_txt
    End Sub

    Private Sub txtwidth_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtwidth.Enter
        txtwidth.BackColor = go_txt
    End Sub

    Private Sub txtwidth_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtwidth.Leave
        txtwidth.BackColor = lo_txt
    End Sub

    Private Sub txtheight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtheight.Enter
        txtheight.BackColor = go_txt
    End Sub

    Private Sub txtheight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtheight.Leave
        txtheight.BackColor = lo_txt
    End Sub

    Private Sub cmbitemcategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbitemcategory.Leave
        cmbitemcategory.BackColor = lo_txt
    End Sub

    Private Sub cmbitemcategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbitemcategory.Enter
        cmbitemcategory.BackColor = go_txt
    End Sub

    Private Sub Gridtxtprodgrp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtprodgrp.KeyPress
        If Asc(e.KeyChar) = 13 Then
            combounit.Focus()
        End If
    End Sub

    Private Sub txtprodunit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtprodunit.KeyPress
        If Asc(e.KeyChar) = 13 Then
            combounit.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Closes the alternative-item list with gridvis before moving focus into the location picker's
    ''' text box.
    ''' </summary>
    Private Sub gridtxtalternativeitem_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtalternativeitem.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtalternativeitem.gridvis()
            Gridtxtloc.TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Delete mode hides the picker so clicks and Enter no longer open it. It then selects the
    ''' first data row, ready for the Delete key. Unchecking shows the picker again.
    ''' </summary>
    Private Sub chkdelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkdelete.Click
        If chkdelete.Checked = True Then
            Atxtset.Visible = False
            MsgBox("First Select The Row, Then Press Del Key !!", MsgBoxStyle.OkOnly, MsgTitle)
            MSF.Row = 1
            MSF.Col = 1
            MSF.Select()
        Else
            Atxtset.Visible = True
        End If
    End Sub

    Private Sub MSF_KeyUpEvent(ByVal sender As System.Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyUpEvent) Handles MSF.KeyUpEvent
        If e.keyCode = Keys.Up Then
            If e.keyCode = Keys.Delete Then
                SelectRecordDelete(MSF.RowSel)
            End If
        End If
    End Sub

    ''' <summary>
    ''' ass starts at the selected row. A Down press adds one unless the last row is selected. A
    ''' Delete press therefore acts on RowSel itself.
    ''' </summary>
    Private Sub MSF_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles MSF.PreviewKeyDown
        Dim ass As Integer
        ass = MSF.RowSel
        If e.KeyValue = Keys.Down Then
            If Not MSF.Rows - 1 = MSF.RowSel Then
                If MSF.RowSel = 0 Then
                    ass = MSF.RowSel + 1
                Else
                    ass = MSF.RowSel + 1
                End If
            End If
        End If
        If e.KeyValue = Keys.Delete Then
            SelectRecordDelete(ass)
        End If
    End Sub

    ''' <summary>
    ''' Nothing happens for a row with an empty party name or if the user answers No. A row with no
    ''' AutoNo in column 3 was never saved, so it is only removed from the grid. A saved row is
    ''' deleted from MstItmL by AutoNo, and the grid is reloaded only if the delete affected at
    ''' least one row.
    ''' </summary>
    Private Sub SelectRecordDelete(ByVal ind As Integer)
        If Not MSF.get_TextMatrix(ind, 1) = "" Then
            If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                Dim ans As Integer
                If MSF.get_TextMatrix(ind, 3) = "" Then
                    MSF.RemoveItem(ind)
                    Exit Sub
                End If
                sql = "delete from MstItmL where AutoNo=@AutoNo "
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@AutoNo", MSF.get_TextMatrix(ind, 3))
                ans = cmd.ExecuteNonQuery
                If ans > 0 Then
                    MsgBox("Record Is Successfully Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                    fillgrid1()
                Else
                End If
            Else
            End If
        Else
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the grid from the database for the item code in txtcode. The grid is first reset to
    ''' a header plus one blank row, and each record fills the current row before a new row is
    ''' appended. Three records leave Rows = 5, with row 4 as the trailing blank row where typing
    ''' continues.
    ''' </summary>
    Private Sub fillgrid1()
        MSF.Rows = 1
        MSF.Rows = 2
        MSF.Row = 1
        Dim data As String
        Dim i As Long

        ' This city comes from MstItmL, while the picker's Enter handler reads it from MstLedger.
        sql = "SELECT dbo.MstLedger.LedNmE, dbo.MstItmL.City, MstItmL.AutoNo FROM dbo.MstItm INNER JOIN dbo.MstItmL ON dbo.MstItm.CdItem = dbo.MstItmL.CdItem INNER JOIN dbo.MstLedger ON dbo.MstItmL.CdPartyNm = dbo.MstLedger.CdLed where dbo.MstItm.CdItem = @CdItem"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@CdItem", txtcode.Text)
        cn.Close()
        cn.Open()
        dr1 = cmd.ExecuteReader
        While dr1.Read
            MSF.set_TextMatrix(MSF.Row, 0, MSF.Row.ToString)

            ' A cell is written only when the column is neither a single space nor NULL, so such
            ' values leave the cell blank.
            If Not Convert.ToString(dr1.GetValue(0)) = " " And Not dr1.IsDBNull(0) Then
                data = dr1.GetString(0)
                MSF.set_TextMatrix(MSF.Row, 1, data.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(1)) = " " And Not dr1.IsDBNull(1) Then
                data = dr1.GetString(1)
                MSF.set_TextMatrix(MSF.Row, 2, data.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(2)) = " " And Not dr1.IsDBNull(2) Then
                ' GetInt64 expects AutoNo to come back as a 64-bit integer and throws for any
                ' other type.
                i = dr1.GetInt64(2)
                data = i.ToString
                MSF.set_TextMatrix(MSF.Row, 3, data.ToString)
            End If

            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
        End While
        cn.Close()
    End Sub

    ''' <summary>
    ''' Enter on the purchase unit moves straight to the weight field.
    ''' </summary>
    Private Sub Gridtxtpurchaseunit_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtpurchaseunit.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            txtweight.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The typed character is filtered through onlynumber, which is given this box. The resulting
    ''' key code is then passed to key13.
    ''' </summary>
    Private Sub txtlength_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtlength.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtlength))
        Call key13(Asc(e.KeyChar))
    End Sub

    Private Sub txtwidth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtwidth.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtwidth))
        Call key13(Asc(e.KeyChar))
    End Sub

    ''' <summary>
    ''' On Enter, the size text is built from the three dimensions after focus moves to the unit
    ''' picker. Length 10, width 5 and height 2 give "10 x 5 x 2", and empty boxes leave gaps such
    ''' as " x  x 2".
    ''' </summary>
    Private Sub txtheight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtheight.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtheight))
        If Asc(e.KeyChar) = 13 Then
            combounit.Focus()
            txtsize.Text = txtlength.Text & " x " & txtwidth.Text & " x " & txtheight.Text
        End If
    End Sub
End Class
End Namespace
