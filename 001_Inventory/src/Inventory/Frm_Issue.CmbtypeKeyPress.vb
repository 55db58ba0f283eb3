' Event handlers for an issue-entry form. Editor controls that float over the grid are hidden once
' focus leaves them. Quantities typed into column 11 of MSF1 are capped at the sum of column 2 in
' MSF2. Confirming the issue type with Enter chooses which lookup control (department, machine or
' finished goods) is shown, or for GatePass goes straight to item entry. The machine and
' finished-goods lookups split the chosen id on a hyphen, query the database through the shared
' cn, cmd and dr fields, and write series, number and item name into LBLEFTshow.
Imports System.Text
Imports System.Data.OleDb
Imports System.Data.OleDb.OleDbConnection
Imports System.Data.OleDb.OleDbCommand
Imports System.Data.OleDb.OleDbDataAdapter
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_Issue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each Leave handler hides its editor as soon as focus moves away, so only the active editor
    ''' stays visible over the grid.
    ''' </summary>
    Private Sub txtstock_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtstock.Leave
        txtstock.Visible = False
    End Sub
    Private Sub txtmsf1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmsf1.Leave
        txtmsf1.Visible = False
    End Sub

    Private Sub gridtxtcosthead_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridtxtcosthead.Leave
        gridtxtcosthead.Visible = False
    End Sub
    Private Sub txtsrchissueno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsrchissueno.KeyPress
        ' The typed character is swapped for whatever onlynum returns for its character code, so
        ' the search box takes only what onlynum lets through.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
    End Sub

    Private Sub txtmsf1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmsf1.TextChanged
        ' The text is copied into MSF1 only while column 11 is current; other columns ignore
        ' txtmsf1 here.
        If MSF1.Col = 11 Then
            MSF1.Text = txtmsf1.Text
            Dim i As Integer = 1
            Dim sumqty As Double = 0
            ' Row 0 of MSF2 is skipped, and column 2 of every later row is added up. For example,
            ' rows holding 5 and 3 give a sumqty of 8. Val turns non-numeric text into 0.
            For i = 1 To MSF2.Rows - 1
                sumqty = sumqty + Val(MSF2.TextMatrix(i, 2))
            Next
            ' The test reads the MSF1 cell just written, not txtmsf1. With a sumqty of 8, typing 9
            ' shows the message, while 8 is accepted.
            If Val(MSF1.TextMatrix(MSF1.Row, 11)) > sumqty Then
                MsgBox("You Can't Enter More Than Stock Qty ! Your Stock Qty Is :" + sumqty.ToString, 0 + 0, MsgTitle)
                ' Clearing the box raises TextChanged again, which writes an empty string into the
                ' cell. Val("") is 0, so that second pass passes the check.
                txtmsf1.Text = ""
                ' The current cell is left at column 11 of the same row before SetTextBox2 is
                ' called.
                MSF1.Row = MSF1.Row
                MSF1.Col = 11
                Call SetTextBox2()
            End If
        End If
    End Sub
    Private Sub cmbtype_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbtype.KeyPress
        ' Only the Enter key acts. The machine-id lookup text is cleared first, whatever type is
        ' chosen.
        If e.KeyChar = ChrW(Keys.Enter) Then
            gridtxtmachineid.TextBox1.Text = ""
            gridtxtmachineid.gridvis()
            ' This chain, keyed on SelectedItem, sets ty to a four-letter type code. It shows only
            ' the lookup control and label for that type, and hides and disables the other two
            ' lookups.
            If cmbtype.SelectedItem = "Department" Then
                ty = "DEPT"
                LBLEFTshow.Text = ""
                gridtxtmachineid.gridvis()
                gridtxtmachineid.Visible = False
                gridtxtmachineid.TextBox1.Visible = False
                gridtxtmachineid.TextBox1.Enabled = False
                lblmachineid.Visible = False
                gridtxtfinishgoodsid.gridvis()
                gridtxtfinishgoodsid.Visible = False
                gridtxtfinishgoodsid.TextBox1.Visible = False
                gridtxtfinishgoodsid.TextBox1.Enabled = False
                lblfinishgoodscode.Visible = False
                lbldepartment.Visible = True
                griddepart.Visible = True
                griddepart.TextBox1.Visible = True
                griddepart.TextBox1.Enabled = True
                griddepart.gridvis()
                griddepart.TextBox1.Focus()
            ElseIf cmbtype.SelectedItem = "Machine" Then
                ty = "MACH"
                lblmachineid.Visible = True
                gridtxtmachineid.Visible = True
                gridtxtmachineid.TextBox1.Visible = True
                gridtxtmachineid.TextBox1.Enabled = True
                gridtxtmachineid.gridvis()
                griddepart.gridvis()
                griddepart.TextBox1.Enabled = False
                griddepart.TextBox1.Visible = False
                griddepart.Visible = False
                lbldepartment.Visible = False
                gridtxtfinishgoodsid.gridvis()
                gridtxtfinishgoodsid.TextBox1.Enabled = False
                gridtxtfinishgoodsid.TextBox1.Visible = False
                gridtxtfinishgoodsid.Visible = False
                lblfinishgoodscode.Visible = False
                gridtxtmachineid.TextBox1.Focus()
            ElseIf cmbtype.SelectedItem = "FinishGoods" Then
                ty = "FIGD"
                lblfinishgoodscode.Visible = True
                gridtxtfinishgoodsid.Visible = True
                gridtxtfinishgoodsid.TextBox1.Visible = True
                gridtxtfinishgoodsid.TextBox1.Enabled = True
                gridtxtfinishgoodsid.gridvis()
                griddepart.gridvis()
                griddepart.TextBox1.Enabled = False
                griddepart.TextBox1.Visible = False
                griddepart.Visible = False
                lbldepartment.Visible = False
                gridtxtmachineid.gridvis()
                gridtxtmachineid.TextBox1.Enabled = False
                gridtxtmachineid.TextBox1.Visible = False
                gridtxtmachineid.Visible = False
                lblmachineid.Visible = False
                gridtxtfinishgoodsid.TextBox1.Focus()
            ElseIf cmbtype.SelectedItem = "GatePass" Then
                ty = "GTPS"
                lblfinishgoodscode.Visible = False
                gridtxtfinishgoodsid.Visible = False
                gridtxtfinishgoodsid.TextBox1.Visible = False
                gridtxtfinishgoodsid.TextBox1.Enabled = False
                gridtxtfinishgoodsid.gridvis()
                griddepart.gridvis()
                griddepart.TextBox1.Enabled = False
                griddepart.TextBox1.Visible = False
                griddepart.Visible = False
                lbldepartment.Visible = False
                gridtxtmachineid.gridvis()
                gridtxtmachineid.TextBox1.Enabled = False
                gridtxtmachineid.TextBox1.Visible = False
                gridtxtmachineid.Visible = False
                lblmachineid.Visible = False
                ' GatePass needs no lookup. With the item-code option checked, entry starts at
                ' MSF1 row 1, column 2 through SetGridTextBox1. Otherwise it starts at column 4
                ' through SetGridTextBox2. g is set to 1 only while panelsearch is hidden; v is
                ' set to 1 in both cases.
                If rbdtnitemcode.Checked = True Then
                    gridtxtitemcode.Enabled = True
                    LBMessage.Text = ""
                    MSF1.Text = gridtxtitemcode.TextBox1.Text
                    MSF1.Row = 1
                    MSF1.Col = 2
                    If panelsearch.Visible = False Then
                        g = 1
                    End If
                    v = 1
                    Call SetGridTextBox1()
                Else
                    LBMessage.Text = ""
                    gridtxtitemname.Enabled = True
                    MSF1.Text = gridtxtitemname.TextBox1.Text
                    MSF1.Row = 1
                    MSF1.Col = 4
                    If panelsearch.Visible = False Then
                        g = 1
                    End If
                    v = 1
                    Call SetGridTextBox2()
                End If
            End If
            ' This second chain is keyed on cmbtype.Text. It sets the prompt in LBMessage, shows
            ' the matching lookup again, and gives its text box focus. For GatePass it repeats the
            ' item-entry setup above.
            If cmbtype.Text = "Machine" Then
                LBMessage.Text = "Please Select The Machine Id"
                lblmachineid.Visible = True
                gridtxtmachineid.Visible = True
                gridtxtmachineid.TextBox1.Visible = True
                gridtxtmachineid.TextBox1.Enabled = True
                gridtxtmachineid.TextBox1.Focus()
                gridtxtmachineid.gridvis()
            ElseIf cmbtype.Text = "Department" Then
                LBMessage.Text = "Please Select The Department Name"
                lbldepartment.Visible = True
                griddepart.Visible = True
                griddepart.TextBox1.Visible = True
                griddepart.TextBox1.Enabled = True
                griddepart.TextBox1.Focus()
                griddepart.gridvis()
            ElseIf cmbtype.Text = "FinishGoods" Then
                LBMessage.Text = "Please Select The Finish Goods Id"
                lblfinishgoodscode.Visible = True
                gridtxtfinishgoodsid.Visible = True
                gridtxtfinishgoodsid.TextBox1.Visible = True
                gridtxtfinishgoodsid.TextBox1.Enabled = True
                gridtxtfinishgoodsid.TextBox1.Focus()
                gridtxtfinishgoodsid.gridvis()
            ElseIf cmbtype.Text = "GatePass" Then
                If rbdtnitemcode.Checked = True Then
                    gridtxtitemcode.Enabled = True
                    LBMessage.Text = ""
                    MSF1.Text = gridtxtitemcode.TextBox1.Text
                    MSF1.Row = 1
                    MSF1.Col = 2
                    If panelsearch.Visible = False Then
                        g = 1
                    End If
                    v = 1
                    Call SetGridTextBox1()
                Else
                    LBMessage.Text = ""
                    gridtxtitemname.Enabled = True
                    MSF1.Text = gridtxtitemname.TextBox1.Text
                    MSF1.Row = 1
                    MSF1.Col = 4
                    If panelsearch.Visible = False Then
                        g = 1
                    End If
                    v = 1
                    Call SetGridTextBox2()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the from and to pickers from the server date and from accountye. The format string is
    ''' for VB6.Format, where mm stands for month.
    ''' </summary>
    Sub SetFromToDate()
        Dim Ldate As String = VB6.Format(ServerDateTime, "dd/mm/yyyy")
        ' accountye is split on single spaces. Index 0 is used as the year start and index 5 as
        ' the year end, so the string needs at least six space-separated parts. CDate parses each
        ' part with the current culture.
        Dim fridate As String() = accountye.Split(" ")
        ' The test compares date values. When it holds, the pickers span the whole year.
        ' Otherwise they run from the first of the server month to the server date.
        If CDate(Ldate) < CDate(fridate(0)) OrElse CDate(Ldate) > CDate(fridate(5)) Then
            dtpickerfrom.Text = fridate(0)
            dtpickerto.Text = fridate(5)
        Else
            ' The from date is built from the sermon and seryear fields as the first day of that
            ' month.
            dtpickerfrom.Text = "01/" + sermon + "/" + seryear
            dtpickerto.Text = Ldate
        End If

    End Sub

    ''' <summary>
    ''' On Enter, the record whose number is in the box is loaded, using Val, so non-numeric text
    ''' gives 0. The lookup grid is then toggled through gridvis. Save and delete are disabled, so a
    ''' loaded record is only viewed here.
    ''' </summary>
    Private Sub gridtxtentno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtentno.TKeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Call filltextbox(Val(gridtxtentno.TextBox1.Text))
            gridtxtentno.gridvis()
            btnsave1.Enabled = False
            btndelete1.Enabled = False
        End If
    End Sub

    Private Sub gridtxtfinishgoodsid_TGridCurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridtxtfinishgoodsid.TGridCurrentCellChanged
        Dim Str As String = ""
        Dim f As Integer
        Dim strdata As String = ""
        Dim id As String = ""
        Dim data As String = ""
        ' The row index is parsed from the current cell's ToString text. For a text-box cell in a
        ' one-digit column, that text ends with the row index followed by " }". A length of 53
        ' means a one-digit row, for example row 7 gives "7", and 54 means a two-digit row. For
        ' any other length f stays 0 and row 0 is read.
        If gridtxtfinishgoodsid.DataGridView1.CurrentCell.ToString().Length = 53 Then
            f = gridtxtfinishgoodsid.DataGridView1.CurrentCell.ToString().Substring(50, 1)
        ElseIf gridtxtfinishgoodsid.DataGridView1.CurrentCell.ToString().Length = 54 Then
            f = gridtxtfinishgoodsid.DataGridView1.CurrentCell.ToString().Substring(50, 2)
        End If
        ' A DBNull id clears the label, and so does an id of "0".
        If gridtxtfinishgoodsid.DataGridView1.Rows(f).Cells(0).Value.Equals(DBNull.Value) Then
            LBLEFTshow.Text = ""
        Else
            id = gridtxtfinishgoodsid.DataGridView1.Rows(f).Cells(0).Value
            If id = "0" Then
                LBLEFTshow.Text = ""
                Exit Sub
            End If
            ' The id must contain a hyphen. The part after the first hyphen is used as the
            ' document number; for example "A-12" gives 12.
            Dim arr() As String = id.Split("-")
            cmd = New SqlClient.SqlCommand("SELECT TrnFGM.Series, TrnFGM.FGMNo, MstItm.ItemNmE FROM TrnFGM INNER JOIN MstItm ON TrnFGM.FGICode = MstItm.CdItem WHERE TrnFGM.FGMNo = @FGMNo ", cn)
            cmd.Parameters.AddWithValue("@FGMNo", arr(1))
            ' The connection is closed before it is opened, so Open is not called on a connection
            ' already left open.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read() = True Then
                ' Each column is used only when it is neither a single space nor DBNull; otherwise
                ' an empty string is used. Column 1 is read as a 64-bit integer.
                If (Not Convert.ToString(dr.GetValue(0)) = " ") And Not IsDBNull(dr.GetValue(0)) Then
                    strdata = dr.GetString(0)
                Else
                    strdata = ""
                End If
                If (Not Convert.ToString(dr.GetValue(1)) = " ") And Not IsDBNull(dr.GetValue(1)) Then
                    Str = dr.GetInt64(1).ToString()
                Else
                    Str = ""
                End If
                If (Not Convert.ToString(dr.GetValue(2)) = " ") And Not IsDBNull(dr.GetValue(2)) Then
                    data = dr.GetString(2)
                Else
                    data = ""
                End If
            End If
            cn.Close()
            LBLEFTshow.Visible = True
            ' The label reads series, a hyphen, the number, two spaces and then the item name. If
            ' no row is found, only the hyphen and spaces remain.
            LBLEFTshow.Text = strdata & "-" & Str & Space(2) & data
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the finished-goods handler. Here the query joins TrnEQP and keeps only items whose
    ''' Data column is 'EQP'. The selected row is found by the same ToString parsing.
    ''' </summary>
    Private Sub gridtxtmachineid_TGridCurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridtxtmachineid.TGridCurrentCellChanged
        Dim Str As String = ""
        Dim f As Integer
        Dim strdata As String = ""
        Dim id As String = ""
        Dim data As String = ""
        If gridtxtmachineid.DataGridView1.CurrentCell.ToString().Length = 53 Then
            f = gridtxtmachineid.DataGridView1.CurrentCell.ToString().Substring(50, 1)
        ElseIf gridtxtmachineid.DataGridView1.CurrentCell.ToString().Length = 54 Then
            f = gridtxtmachineid.DataGridView1.CurrentCell.ToString().Substring(50, 2)
        End If
        If gridtxtmachineid.DataGridView1.Rows(f).Cells(0).Value.Equals(DBNull.Value) Then
            LBLEFTshow.Text = ""

        Else
            id = gridtxtmachineid.DataGridView1.Rows(f).Cells(0).Value
            If id = "0" Then
                LBLEFTshow.Text = ""
                Exit Sub
            End If
            Dim arr() As String = id.Split("-")
            cmd = New SqlClient.SqlCommand("SELECT dbo.TrnEQP.Series, dbo.TrnEQP.DocNo, dbo.MstItm.ItemNmE FROM dbo.TrnEQP INNER JOIN dbo.MstItm ON dbo.TrnEQP.EQPNm = dbo.MstItm.CdItem WHERE dbo.TrnEQP.DocNo = @DocNo AND dbo.MstItm.Data = 'EQP'", cn)
            cmd.Parameters.AddWithValue("@DocNo", arr(1))
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read() = True Then
                If (Not Convert.ToString(dr.GetValue(0)) = " ") And Not IsDBNull(dr.GetValue(0)) Then
                    strdata = dr.GetString(0)
                Else
                    strdata = ""
                End If
                If (Not Convert.ToString(dr.GetValue(1)) = " ") And Not IsDBNull(dr.GetValue(1)) Then
                    ' GetInt64 returns a Long, which is converted implicitly to a string here.
                    Str = dr.GetInt64(1)

                Else
                    Str = ""
                End If
                If (Not Convert.ToString(dr.GetValue(2)) = " ") And Not IsDBNull(dr.GetValue(2)) Then
                    data = dr.GetString(2)

                Else
                    data = ""
                End If
            End If
            cn.Close()
            LBLEFTshow.Visible = True
            LBLEFTshow.Text = strdata & "-" & Str & Space(2) & data

        End If
    End Sub

    Private Sub BtnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDel.Click
        ' The delete button reuses the grid's double-click handler, passing the same sender and
        ' arguments.
        DGV_DoubleClick(sender, e)
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' The button's enabled state is reset from URights.Printing on every click. Without
        ' printing rights it becomes disabled and nothing prints.
        btnprint1.Enabled = IIf(URights.Printing = False, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        End If

        ' A print choice of "1" does nothing. Only "2" opens PrintPreview, and any other value
        ' also does nothing.
        If cmbprint.Text = "1" Then
        ElseIf cmbprint.Text = "2" Then
            PrintPreview()

        End If

    End Sub

End Class
End Namespace
