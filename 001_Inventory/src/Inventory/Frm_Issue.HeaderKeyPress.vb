' Runs the keyboard-driven header entry of the issue form and the stock check behind its quantity
' box. Pressing Enter in a field validates it, sets the prompt in LBMessage and moves focus to the
' next field: series, issue number, date, slip number, LIFO/FIFO or issue head, type, then
' department, finished-goods or machine id, and on to the item grid MSF1. Every lookup shares the
' form's cn, cmd and dr fields. Each one closes cn before opening it, so it works whether an
' earlier handler left the connection open or closed. The three id handlers end with the same MSF1
' setup block, which should be kept alike.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_Issue
    Inherits System.Windows.Forms.Form

    Private Sub gridtxtissueseries_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtissueseries.TKeyPress
        ' A space is answered by sending a Backspace keystroke. The key press itself is not
        ' cancelled.
        If Asc(e.KeyChar) = Keys.Space Then
            SendKeys.Send("{BACKSPACE}")
        End If

        If Asc(e.KeyChar) = Keys.Enter Then
            Dim v As Integer = 0
            ' Only insert mode proposes a number. Other modes keep the issue number already on
            ' screen.
            If lblmode.Text = "INSERT MODE" Then
                ' MAX over no matching rows still returns one row holding NULL. In that case Read
                ' succeeds and the Else branch below sets the number to 1.
                cmd = New SqlClient.SqlCommand("select max(CdIssueNo) from TrnIssue where Series=@Series AND TrnIssue.IsEditDel='C' and TrnIssue.Branchno=@BranchNo ", cn)
                cmd.Parameters.AddWithValue("@Series", gridtxtissueseries.TextBox1.Text)
                cmd.Parameters.AddWithValue("@BranchNo", BranchNo)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                If dr.Read Then
                    ' The bigint maximum plus one becomes the next number: a max of 57 for this
                    ' series and branch gives 58.
                    If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                        v = dr.GetInt64(0)
                        v = v + 1
                        txtissueno.Text = v
                    Else
                        txtissueno.Text = 1
                    End If
                End If
                cn.Close()
            End If

            LBMessage.Text = "Please Enter The Issue No."
            ' When the issue number box is disabled, its Enter handler never runs. The slip
            ' number, series-issueno, is therefore built here before focus skips ahead to the date
            ' or slip field.
            If txtissueno.Enabled = True Then
                txtissueno.Focus()
            Else
                If mktissuedt.Enabled = True Then
                    txtslipno.Text = gridtxtissueseries.TextBox1.Text & "-" & txtissueno.Text
                    mktissuedt.Focus()
                Else
                    txtslipno.Text = gridtxtissueseries.TextBox1.Text & "-" & txtissueno.Text
                    txtslipno.Focus()
                End If
            End If
        End If

    End Sub


    Private Sub txtissueno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtissueno.KeyPress
        ' Each typed key is passed through onlynum, and its result replaces the character before
        ' Enter is tested.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = Keys.Enter Then

            LBMessage.Text = "Please Enter The Issue Date"
            ' The slip number is rebuilt from the series and issue number, so series "A" and
            ' number "58" give "A-58".
            txtslipno.Text = gridtxtissueseries.TextBox1.Text & "-" & txtissueno.Text
            If mktissuedt.Enabled = True Then
                mktissuedt.Focus()
            Else
                txtslipno.Focus()
            End If
        End If
    End Sub

    Private Sub mktissuedt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mktissuedt.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            Dim rr() As String

            ' "/  /" is the masked date box with nothing typed, once trimmed. Only a filled date
            ' goes through the year check.
            If mktissuedt.Text.Trim <> "/  /" Then
                rr = mktissuedt.Text.Split("/")
                ' The third slash-separated part is compared as text. "1945" and earlier years are
                ' rejected, "2024" passes. Exit Sub then skips the date check below.
                If rr(2) <= "1945" Then
                    MsgBox("Enter the Year After 1945", , MsgTitle)
                    If mktissuedt.Enabled = True Then
                        mktissuedt.Focus()
                    Else
                        txtslipno.Focus()
                    End If
                    Exit Sub

                End If
            End If
            If mktissuedt.Text.Trim = "/  /" Then
                ' An empty date falls back to the server date. A typed date is copied into the
                ' picker instead.
                dtpickerissuedt.Value = CDate(ServerDateTime)
                LBMessage.Text = "Please Enter The Slip No."
                txtslipno.Focus()
            Else
                dtpickerissuedt.Text = mktissuedt.Text
                LBMessage.Text = "Please Enter The Slip No."
                txtslipno.Focus()
            End If
        End If
        ' This second Enter block runs after the picker has been set above. issu_date_check fills
        ' datestate and lastdate, and datestate decides the outcome.
        If Asc(e.KeyChar) = Keys.Enter Then
            issu_date_check()
            ' A datestate of 2 leaves focus on the slip number field, where the block above
            ' already put it.
            If datestate = 2 Then
            ElseIf datestate = 0 Then
                txtslipno.Focus()
                Exit Sub
            ElseIf datestate < 0 Then
                txtslipno.Focus()
                Exit Sub
            Else
                If mktissuedt.Enabled = True Then
                    mktissuedt.Focus()
                Else
                    txtslipno.Focus()
                End If
                MsgBox("Enter Date is Less Than '" & lastdate & "' Issue Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
            End If
        Else

        End If
    End Sub

    Private Sub griddepart_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles griddepart.MouseClick
        ' The department box only takes focus by mouse when the type is Department.
        If cmbtype.Text = "Department" Then
            griddepart.TextBox1.Focus()
        End If
    End Sub


    Private Sub griddepart_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles griddepart.TKeyPress

        If Asc(e.KeyChar) = Keys.Enter Then

            ' Department validation runs before item entry is set up. An empty name, 'NONE'
            ' or a name not in mstgen is rejected.
            If cmbtype.Text = "Department" Then
                cmd = New SqlClient.SqlCommand("select name from mstgen where name = @Name and mstname='DEPARTMENT' and name<>'NONE'", cn)
                cmd.Parameters.AddWithValue("@Name", griddepart.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                ' Or evaluates both sides, so the reader is always read. A missing match or an
                ' empty box both reject the entry.
                If (dr.Read() = False) Or griddepart.TextBox1.Text = "" Then
                    MsgBox("Please Enter The Valid Department Name")
                    griddepart.TextBox1.Focus()
                    cn.Close()
                    Exit Sub
                End If
                cn.Close()
            End If

            ' The radio choice decides how item entry starts. Item code uses MSF1 column 2 with
            ' SetGridTextBox1, item name uses column 4 with SetGridTextBox2. g is set to 1 only
            ' while the search panel is hidden, and v is set to 1.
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
                SetGridTextBox1()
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
                SetGridTextBox2()

            End If

        End If
    End Sub

    Private Sub gridtxtfinishgoodsid_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtfinishgoodsid.TKeyPress
        Dim arr() As String
        Dim ser, grn As String
        If Asc(e.KeyChar) = Keys.Enter Then

            If cmbtype.Text = "FinishGoods" Then
                LBLEFTshow.Visible = True
                ser = ""
                grn = ""
                Dim itmna As String = ""
                ' The id must be "series-number". Text with no hyphen has no arr(1) and is
                ' stopped here.
                arr = gridtxtfinishgoodsid.TextBox1.Text.Split("-")
                ' Text such as "FG-12" splits into two parts. Text with no hyphen has one part and
                ' is rejected here.
                If arr.Length < 2 Then
                    MsgBox("Please Enter The Finish Goods Id", MsgBoxStyle.Information, MsgTitle)
                    gridtxtfinishgoodsid.TextBox1.Focus()
                    Exit Sub
                End If


                cmd = New SqlClient.SqlCommand("SELECT TrnFGM.Series, TrnFGM.FGMNo, MstItm.ItemNmE FROM TrnFGM INNER JOIN MstItm ON TrnFGM.FGICode = MstItm.CdItem WHERE TrnFGM.FGMNo = @FGMNo ", cn)
                ' Only the part after the first hyphen is looked up. For "FG-12" that is FGMNo 12,
                ' and the series part is not part of the query.
                cmd.Parameters.AddWithValue("@FGMNo", arr(1))
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                If (dr.Read) Then
                    ' Each column falls back to an empty string when it is NULL or a single space.
                    ' The label then shows "series-number  item", with two spaces before the item
                    ' name.
                    If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                        ser = dr.GetString(0)
                    Else
                        ser = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(1)) = " " And Not IsDBNull(dr.GetValue(1)) Then
                        grn = dr.GetInt64(1)
                    Else
                        grn = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(2)) = " " And Not IsDBNull(dr.GetValue(2)) Then
                        itmna = dr.GetString(2)
                    Else
                        itmna = ""
                    End If
                End If
                cn.Close()
                ' If no row matches, the label shows just "-" followed by two spaces.
                LBLEFTshow.Text = ser & "-" & grn & Space(2) & itmna
            End If

            ' This test is always true inside the Enter block. The item grid setup therefore runs
            ' for any type, even when the type is not FinishGoods.
            If Asc(e.KeyChar) = Keys.Enter Then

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
                    SetGridTextBox1()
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
                    SetGridTextBox2()


                End If
            End If

        End If
    End Sub


    Private Sub txtslipno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtslipno.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            ' Only rows with IsEditDel='C' count. A match of the typed slip number with any of
            ' them blocks moving on.
            sql = "select slipNo from TrnIssue where slipno = @SlipNo And IsEditDel='C'"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@SlipNo", txtslipno.Text)
            dr = cmd.ExecuteReader()
            If dr.Read Then
                MsgBox("Slip No Is Duplicate, So Please Enter The New Slip No", MsgBoxStyle.Information, MsgTitle)
                txtslipno.Focus()
                Exit Sub
            Else
                ' Focus goes to the first visible of the LIFO/FIFO combo and the issue head combo.
                ' If neither is visible, it goes to the type combo.
                If cmblifofifo.Visible = True Then
                    LBMessage.Text = "Please Enter The FIFO / LIFO"
                    cmblifofifo.Focus()
                ElseIf CmbIssHd.Visible = True Then
                    LBMessage.Text = "Please Enter Issue Head Name"
                    CmbIssHd.Focus()
                Else
                    LBMessage.Text = "Please Select The Type"
                    cmbtype.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub cmblifofifo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmblifofifo.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            LBMessage.Text = "Please Select The Type"
            cmbtype.Focus()
        End If
    End Sub

    Private Sub dtpickerissuedt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpickerissuedt.GotFocus
        ' Focusing the date picker copies its text back into the masked box, keeping the two in
        ' step.
        mktissuedt.Text = dtpickerissuedt.Text
    End Sub

    Private Sub gridtxtmachineid_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtmachineid.TKeyPress
        Dim arr() As String
        Dim gn, item, ser As String
        If Asc(e.KeyChar) = Keys.Enter Then

            If cmbtype.Text = "Machine" Then
                LBLEFTshow.Visible = True
                ser = ""
                gn = ""
                item = ""
                ' The raw machine id text is kept in gridmach before it is split.
                gridmach = gridtxtmachineid.TextBox1.Text
                arr = gridtxtmachineid.TextBox1.Text.Split("-")
                ' Empty input and text without a hyphen (no arr(1)) are stopped here.
                If arr(0) = "" OrElse arr.Length < 2 Then
                    MsgBox("Please Enter The Machine Id", MsgBoxStyle.Information, MsgTitle)
                    gridtxtmachineid.TextBox1.Focus()
                    Exit Sub
                Else
                    ' The lookup uses the document number after the first hyphen. It only matches
                    ' items whose Data is 'EQP'.
                    cmd = New SqlClient.SqlCommand("SELECT " & _
                                               "dbo.TrnEQP.Series, " & _
                                               "dbo.TrnEQP.DocNo, " & _
                                               "dbo.MstItm.ItemNmE " & _
                                               "FROM dbo.TrnEQP INNER JOIN " & _
                                               "dbo.MstItm ON " & _
                                               "dbo.TrnEQP.EQPNm = dbo.MstItm.CdItem " & _
                                               "WHERE " & _
                                               "dbo.TrnEQP.DocNo = @DocNo AND " & _
                                               "dbo.MstItm.Data = 'EQP'", cn)
                    cmd.Parameters.AddWithValue("@DocNo", arr(1))
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If (dr.Read) Then
                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                            ser = dr.GetString(0)
                        Else
                            ser = ""
                        End If

                        If Not Convert.ToString(dr.GetValue(1)) = " " And Not IsDBNull(dr.GetValue(1)) Then
                            gn = dr.GetInt64(1)
                        Else
                            gn = ""
                        End If

                        If Not Convert.ToString(dr.GetValue(2)) = " " And Not IsDBNull(dr.GetValue(2)) Then
                            item = dr.GetString(2)
                        Else
                            item = ""
                        End If
                    End If
                    cn.Close()
                    LBLEFTshow.Text = ser & "-" & gn & Space(2) & item

                    ' Unlike the finished-goods handler, the item grid setup here runs only after
                    ' a machine id has been accepted in Machine mode.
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
        End If
    End Sub
    Private Sub rbdtnitemcode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbdtnitemcode.CheckedChanged
        ' Selecting entry by item code shows the code box's text box and hides the item name
        ' control.
        If rbdtnitemcode.Checked = True Then
            gridtxtitemcode.TextBox1.Visible = True
            gridtxtitemname.Visible = False
            MSF1.Text = gridtxtitemname.TextBox1.Text

        End If
    End Sub

    Private Sub rbdtnitemnm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbdtnitemnm.CheckedChanged
        ' Selecting entry by item name shows the name box's text box and hides the item code
        ' control.
        If rbdtnitemnm.Checked = True Then
            gridtxtitemname.TextBox1.Visible = True
            MSF1.Text = gridtxtitemcode.TextBox1.Text
            gridtxtitemcode.Visible = False
        End If
    End Sub

    Private Sub MSF2_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF2.ClickEvent
        Dim i, j As Integer
        ' Only column 6, the issue quantity, opens the txtstock editor, and only under the ACTUAL
        ' method. Clicks in other columns hide it.
        If MSF2.Col = 6 Then
            If cmblifofifo.Text = "ACTUAL" Then
                i = 1
                SetTextBox1()
                ' Both branches leave the procedure on the first pass, so only row 1 is examined.
                ' An empty row 1 puts the editor there. Otherwise the editor stays on the clicked
                ' row. With MSF2.Rows of 2 the loop is empty, and only the SetTextBox1 call above
                ' runs.
                For i = 1 To MSF2.Rows - 2

                    If MSF2.TextMatrix(i, 6) = "" Then
                        MsgBox("Please Enter The Issue Qty.", , MsgTitle)
                        MSF2.Col = 6
                        MSF2.Row = i
                        Me.txtstock.Focus()
                        Exit Sub
                    Else
                        MSF2.Col = 6
                        MSF2.Row = MSF2.Row
                        Me.txtstock.Focus()
                        SetTextBox1()
                        Exit Sub
                    End If

                Next i
            End If
        Else
            txtstock.Visible = False
        End If
    End Sub

    Private Sub MSF2_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF2.KeyPressEvent
        ' Typing in column 6 re-places the quantity editor. Typing in any other column hides it.
        If MSF2.Col = 6 Then
            SetTextBox1()
        Else
            txtstock.Visible = False
        End If
    End Sub

    Private Sub txtstock_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtstock.GotFocus
        Dim v As Integer
        ' The stock check runs only when MSF1's current column is 11.
        If MSF1.Col = 11 Then
            cmd = New SqlClient.SqlCommand("SELECT dbo.MstItm.cditem from Mstitm where itemnme=@ItemName", cn)
            ' The item code is looked up by the item name in column 4 of MSF1's current row. If no
            ' item matches, v stays 0.
            cmd.Parameters.AddWithValue("@ItemName", MSF1.TextMatrix(MSF1.Row, 4).ToString())
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()

            If (dr.Read = True) Then
                v = dr.GetValue(0).ToString

            End If

            ' Stock_Calculation(v) is expected to leave its result in Final_Stock. That value is
            ' compared with the stock shown in column 9 of the same row.
            Call Stock_Calculation(v)
            If CDbl(MSF1.TextMatrix(MSF1.Row, 9)) = Final_Stock Then

            Else

                ' A mismatch lets the user choose to rebuild the item's stock through
                ' GenerateItemFifo. Answering No leaves the stock as it is.
                If MsgBox("Stock Not Matching .. Want To Generate Stock For This Item..", MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Call GenerateItemFifo(v)
                End If
            End If
        Else

        End If
    End Sub

End Class
End Namespace
