' Keeps opening stock entries for finished-goods items, stored as TrnMINL rows with Data 'FGO' and
' a negative entry number that carries the current branch. On load the form takes the next entry
' number, lists the branch's existing entries in the MSF grid and sets the buttons from the user's
' rights. The user picks an item by number or name, types a quantity and presses Enter, which
' copies the inputs into the current grid row. Save then writes that grid row through Insertproc
' or Updateproc, chosen by lblmode. Opening a grid row loads that entry for editing or deletion,
' and each successful write calls cleartextbox to return to insert mode; every method shares the
' cn connection and the cmd and dr fields.
Namespace Inventory
Public Class Frm_FinishGoodsOpening


    ''' <summary>
    ''' Reused by every query method, each of which assigns a new command here before running it.
    ''' </summary>
    Dim cmd As SqlClient.SqlCommand
    Dim cmd1 As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Set from the grid's entry-number column and current row when a row is opened for editing.
    ''' </summary>
    Dim oldcode As String
    Dim entno As Integer
    ''' <summary>
    ''' Holds the affected-row count of the delete in btndelete1_Click; Insertproc, Updateproc and
    ''' btnsave1_Click declare their own local k.
    ''' </summary>
    Dim k As Integer
    Dim row As Integer
    ''' <summary>
    ''' Filled by Get_Right during Load and read again by the New and Save buttons to decide whether
    ''' saving is allowed in the current mode.
    ''' </summary>
    Dim URights As URR

    Public Sub New()
        InitializeComponent()
        ' frmset runs after InitializeComponent so it works on the controls the designer created.
        frmset(Me)
    End Sub

    Private Sub Frm_FinishGoodsOpening_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call CenterForm(Me)
        Call dispgrid()

        ServerDate()
        ' Both lookups offer only items of type 'ITM' in category 'FINISH GOODS'.
        gridtxtitemno.DbQuery = "Select ItemNo FROM MstItm where data='ITM' AND ItCate='FINISH GOODS' order by ItemNo"
        gridtxtitemno.fieldnm = "ItemNo"
        gridtxtitemno.TabNm = "MstItm"

        gridtxtitemname.DbQuery = "Select ItemNmE FROM MstItm where data='ITM' AND ItCate='FINISH GOODS' order by ItemNmE"
        gridtxtitemname.fieldnm = "ItemNmE"
        gridtxtitemname.TabNm = "MstItm"

        ' The entry number is taken before the grid is filled, in the same order cleartextbox
        ' uses.
        Call codegenerate()
        Call fillmsf()

        Get_Right(UserCode, MDIParent1.FinishGoodsOpeningToolStripMenuItem.Tag, branch, 1, URights)
        Dim RStr As String = ""
        ' Builds a letter summary of the rights; for example, add and edit only gives "AE".
        If URights.Add = 1 Then RStr = RStr & "A"
        If URights.Edit = 1 Then RStr = RStr & "E"
        If URights.Del = 1 Then RStr = RStr & "D"
        If URights.Fshow = 1 Then RStr = RStr & "F"
        If URights.VEIW = 1 Then RStr = RStr & "V"
        If URights.Printing = 1 Then RStr = RStr & "P"
        Me.LblRight.Text = RStr
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        ' Save stays enabled if either add or edit is allowed; btnsave1_Click narrows this to the
        ' right that matches the current mode.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Entry numbers for a branch are negative, with the branch in the millions place: the query
    ''' keeps rows where integer division by 1000000, times -1, equals the branch, and ascending
    ''' order returns the most negative one. For branch 3 with no rows, txtcode becomes -3000001; if
    ''' the lowest stored entry is -3000001, the next one is -3000002. Errors are shown in a message
    ''' box and leave txtcode as it was.
    ''' </summary>
    Public Sub codegenerate()
        Try
            cmd = New SqlClient.SqlCommand("select top 1 EntNo from TrnMINL where EntNo/1000000 * (-1) = @branch and Data='FGO' order by EntNo  ", cn)
            cmd.Parameters.AddWithValue("@branch", Convert.ToString(branch))
            ' Closing first lets Open succeed whether or not an earlier method left the shared
            ' connection open; every method here does the same.
            cn.Close()
            cn.Open()
            Dim a As String
            a = Convert.ToString(cmd.ExecuteScalar)
            ' Convert.ToString turns both Nothing (no rows) and DBNull into an empty string, so
            ' either one starts the branch's numbering.
            If a = "" Then
                Me.txtcode.Text = "-" & Convert.ToString(branch) & "000001"
            Else
                Me.txtcode.Text = Convert.ToString(Convert.ToInt32(a) - 1)
            End If
            cn.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, MsgTitle)
        End Try
        cn.Close()
    End Sub

    ''' <summary>
    ''' Hides columns 4, 5 and 8 by setting their width to zero; the key-press handlers still write
    ''' to them (4 and 5 get "0" in insert mode, 8 gets txtamt).
    ''' </summary>
    Public Sub dispgrid()

        MSF.set_ColWidth(4, 0)
        MSF.set_ColWidth(5, 0)
        MSF.set_ColWidth(8, 0)

    End Sub

    ''' <summary>
    ''' Adds the branch's FGO entries to the grid from the current row down, one row per entry, and
    ''' adds a row after each so a single empty row stays at the end. Grid columns are 1 item
    ''' number, 2 name, 3 quantity, 6 CdItem and 7 EntNo; the reader's Data column is not shown. It
    ''' does not clear the grid, so cleartextbox resets Rows before calling it.
    ''' </summary>
    Private Sub fillmsf()
        sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, TrnMINL.Approvedqty AS Qty, MstItm.CdItem, TrnMINL.Data, TrnMINL.EntNo FROM TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem WHERE TrnMINL.Data = 'FGO' AND TrnMINL.EntNo / 1000000 * (-1) = @branch"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@branch", Convert.ToString(branch))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        While dr.Read
            MSF.set_TextMatrix(MSF.Row, 0, MSF.Row)
            ' A value is written only when it is not DBNull and not a single space; VB's And
            ' evaluates both tests, and Convert.ToString turns DBNull into an empty string, so the
            ' first test does not throw on it.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) = True Then
                MSF.set_TextMatrix(MSF.Row, 1, dr.GetString(0))
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) = True Then
                MSF.set_TextMatrix(MSF.Row, 2, dr.GetString(1))
            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) = True Then
                MSF.set_TextMatrix(MSF.Row, 3, dr.GetDouble(2))
            End If
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) = True Then
                MSF.set_TextMatrix(MSF.Row, 6, dr.GetInt64(3))
            End If
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) = True Then
                MSF.set_TextMatrix(MSF.Row, 7, dr.GetInt64(5))
            End If
            MSF.Rows += 1
            MSF.Row += 1
        End While
        dr.Close()
        cn.Close()
    End Sub

    Private Sub Frm_FinishGoodsOpening_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub


    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub PanBtn_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub

    Private Sub Panel6_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub

    ''' <summary>
    ''' On Enter, an empty item number sends focus to the name lookup; otherwise the number must
    ''' exist in MstItm before its name and CdItem are copied in.
    ''' </summary>
    Private Sub gridtxtitemno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtitemno.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            If gridtxtitemno.TextBox1.Text <> "" Then
                sql = "select ItemNo from MstItm where ItemNo=@itemno"
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@itemno", Me.gridtxtitemno.TextBox1.Text)
                dr = cmd.ExecuteReader
                ' This read only checks that the item exists; a missing number keeps focus on the
                ' box and leaves the other fields as they were.
                If dr.Read = True Then

                Else
                    MsgBox("This Item No Not in The Database !!", MsgBoxStyle.OkOnly, MsgTitle)
                    gridtxtitemno.TextBox1.Focus()
                    cn.Close()
                    Exit Sub
                End If
                cn.Close()

                ' CdItem goes into txtitemcode, which the quantity handler copies into grid column
                ' 6 for saving.
                sql = "SELECT ItemNmE, CdItem FROM MstItm WHERE ItemNo = @itemno"
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@itemno", gridtxtitemno.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read = True Then
                    gridtxtitemname.TextBox1.Text = dr.GetString(0)
                    gridtxtitemname.gridvis()
                    txtitemcode.Text = dr.GetInt64(1)
                End If
                cn.Close()
                txtqty.Focus()
            Else
                gridtxtitemname.TextBox1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like the item-number handler but matches the exact name; an empty name is still looked
    ''' up and is reported as missing unless MstItm has an item with an empty name.
    ''' </summary>
    Private Sub gridtxtitemname_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtitemname.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            sql = "select ItemNmE from MstItm where ItemNmE=@itemname"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@itemname", Me.gridtxtitemname.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read = True Then

            Else
                MsgBox("This Item Name Not in The Database !!", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtitemname.TextBox1.Focus()
                cn.Close()
                Exit Sub
            End If
            cn.Close()
            ' If several items share the name, the first row returned supplies the number and
            ' code.
            sql = "SELECT ItemNo, CdItem FROM MstItm WHERE MstItm.ItemNmE = @itemname"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@itemname", gridtxtitemname.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = True Then
                gridtxtitemno.TextBox1.Text = dr.GetString(0)
                gridtxtitemno.gridvis()
                txtitemcode.Text = dr.GetInt64(1)
            End If
            cn.Close()
            txtqty.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Passes each key through Onlynumber; on Enter it writes the selected item and quantity into
    ''' the current grid row. Insertproc and Updateproc read CdItem and quantity from this grid row
    ''' (columns 6 and 3), not from the text boxes, so Enter must be pressed here before Save for
    ''' the typed values to be stored.
    ''' </summary>
    Private Sub txtqty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtqty.KeyPress
        e.KeyChar = Chr(Onlynumber(Asc(e.KeyChar), Me.txtqty))
        If Asc(e.KeyChar) = 13 Then
            MSF.set_TextMatrix(MSF.Row, 0, MSF.Row)
            MSF.set_TextMatrix(MSF.Row, 1, gridtxtitemno.TextBox1.Text)
            MSF.set_TextMatrix(MSF.Row, 2, gridtxtitemname.TextBox1.Text)
            MSF.set_TextMatrix(MSF.Row, 3, txtqty.Text)
            ' In edit mode, columns 4 and 5 keep whatever they held.
            If lblmode.Text = "INSERT MODE" Then
                MSF.set_TextMatrix(MSF.Row, 4, "0")
                MSF.set_TextMatrix(MSF.Row, 5, "0")
            End If
            MSF.set_TextMatrix(MSF.Row, 6, txtitemcode.Text)
            MSF.set_TextMatrix(MSF.Row, 7, txtcode.Text)
            btnsave1.Focus()

        End If
    End Sub


    ''' <summary>
    ''' Same as the quantity handler, but it also stores txtamt in hidden column 8, which the save
    ''' procedures do not read.
    ''' </summary>
    Private Sub txtamt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtamt.KeyPress
        e.KeyChar = Chr(Onlynumber(Asc(e.KeyChar), Me.txtamt))
        If Asc(e.KeyChar) = 13 Then
            MSF.set_TextMatrix(MSF.Row, 0, MSF.Row)
            MSF.set_TextMatrix(MSF.Row, 1, gridtxtitemno.TextBox1.Text)
            MSF.set_TextMatrix(MSF.Row, 2, gridtxtitemname.TextBox1.Text)
            MSF.set_TextMatrix(MSF.Row, 3, txtqty.Text)
            If lblmode.Text = "INSERT MODE" Then
                MSF.set_TextMatrix(MSF.Row, 4, "0")
                MSF.set_TextMatrix(MSF.Row, 5, "0")
            End If

            MSF.set_TextMatrix(MSF.Row, 6, txtitemcode.Text)
            MSF.set_TextMatrix(MSF.Row, 7, txtcode.Text)
            MSF.set_TextMatrix(MSF.Row, 8, txtamt.Text)
            btnsave1.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Moves focus to the lookup that matches the chosen search mode; the name radio button does
    ''' the reverse.
    ''' </summary>
    Private Sub rbitemcode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbitemcode.CheckedChanged
        If rbitemcode.Checked = True Then
            gridtxtitemno.TextBox1.Focus()
        Else
            gridtxtitemname.TextBox1.Focus()
        End If
    End Sub

    Private Sub rbitemname_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbitemname.CheckedChanged
        If rbitemname.Checked = True Then
            gridtxtitemname.TextBox1.Focus()
        Else
            gridtxtitemno.TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to insert mode: clears the inputs, shrinks the grid, takes a fresh entry
    ''' number and reloads the branch's entries. txtcode is blanked first and then refilled by
    ''' codegenerate.
    ''' </summary>
    Private Sub cleartextbox()
        txtcode.Text = ""
        txtitemcode.Text = ""
        gridtxtitemno.TextBox1.Text = ""
        gridtxtitemno.gridvis()
        gridtxtitemname.TextBox1.Text = ""
        gridtxtitemname.gridvis()
        txtqty.Text = ""
        txtamt.Text = ""
        ' Setting 1 and then 2 drops all data rows and leaves one blank row for fillmsf to start
        ' from.
        MSF.Rows = 1
        MSF.Rows = 2
        Call codegenerate()
        Call fillmsf()
        lblmode.Text = "INSERT MODE"
        If rbitemcode.Checked = True Then
            gridtxtitemno.TextBox1.Focus()
        Else
            gridtxtitemname.TextBox1.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Inserts one TrnMINL row with the quantity copied into all four quantity columns and
    ''' IsEditDel 'C'. EntNo comes from txtcode, while item and quantity come from the current grid
    ''' row. On success cleartextbox takes the next number, so each entry holds one item.
    ''' </summary>
    Private Sub Insertproc()
        Dim k As Integer
        sql = "insert into TrnMINL(EntNo,CdItem,RecdQty,ApprovedQty,UnitQty,AppUnitqty,Data,IsEditDel) values(@entno,@cditem,@qty,@qty,@qty,@qty,'FGO','C')"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@entno", txtcode.Text)
        cmd.Parameters.AddWithValue("@cditem", MSF.get_TextMatrix(MSF.Row, 6))
        cmd.Parameters.AddWithValue("@qty", MSF.get_TextMatrix(MSF.Row, 3))
        cn.Close()
        cn.Open()
        k = cmd.ExecuteNonQuery
        cn.Close()
        If k > 0 Then
            MsgBox("Record Is Successfully Inserted !!", MsgBoxStyle.OkOnly, MsgTitle)
            Call cleartextbox()
        End If
        cn.Close()

    End Sub

    ''' <summary>
    ''' Rewrites the item and quantities of the row whose EntNo is in txtcode, which builddata set;
    ''' the WHERE clause matches on EntNo alone. A zero count gives no message and leaves the form
    ''' as it is.
    ''' </summary>
    Private Sub Updateproc()
        Dim k As Integer
        sql = "Update TrnMINL set CdItem=@cditem,RecdQty=@qty,ApprovedQty=@qty,UnitQty=@qty,AppUnitqty=@qty,Data='FGO',IsEditDel='C' where EntNo=@entno"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@cditem", MSF.get_TextMatrix(MSF.Row, 6))
        cmd.Parameters.AddWithValue("@qty", MSF.get_TextMatrix(MSF.Row, 3))
        cmd.Parameters.AddWithValue("@entno", txtcode.Text)
        cn.Close()
        cn.Open()
        k = cmd.ExecuteNonQuery
        cn.Close()
        If k > 0 Then
            MsgBox("Record Is Successfully Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
            Call cleartextbox()
        End If
        cn.Close()
    End Sub

    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        Call cleartextbox()
        ' After clearing, save is enabled only if the user may add, since the form is back in
        ' insert mode.
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub


    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        Dim k As Integer
        ' Checks the right for the current mode again: insert needs Add and edit needs Edit;
        ' without it the form is cleared and nothing is saved.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        If btnsave1.Enabled = False Then
            Call cleartextbox()
        End If

        If btnsave1.Enabled = False Then
            Exit Sub
        End If

        ' Only an empty box or the exact text "0" is rejected.
        If txtqty.Text = "" Or txtqty.Text = "0" Then
            MsgBox("Please Enter The unitQty !", MsgBoxStyle.OkOnly, MsgTitle)
            txtqty.Focus()
            Exit Sub
        End If
        ' Answering No leaves the form and grid unchanged.
        If lblmode.Text = "INSERT MODE" Then
            k = MsgBox("Are U Sure Want To Insert", MsgBoxStyle.YesNo)
            If k = vbYes Then
                Call Insertproc()
            Else
                Exit Sub
            End If
        Else
            k = MsgBox("Are U Sure Want To Update", MsgBoxStyle.YesNo)
            If k = vbYes Then
                Call Updateproc()
            Else
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only in edit mode, that is, after a grid row was opened through builddata; it deletes
    ''' the FGO row whose EntNo is in txtcode and resets the form on success.
    ''' </summary>
    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        Dim msgg As Integer
        If lblmode.Text = "EDIT MODE" Then
            msgg = MsgBox("Are U Sure Want To Delete", MsgBoxStyle.YesNo)

            If msgg = vbYes Then
                sql = "Delete from TrnMINL where EntNo=@entno and data='FGO'"
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@entno", txtcode.Text)
                cn.Close()
                cn.Open()
                k = cmd.ExecuteNonQuery
                cn.Close()
                If k > 0 Then
                    MsgBox("Record Is Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                    cleartextbox()
                Else
                    MsgBox("Record Is Not Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                End If
            End If
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Item number takes precedence over name; the chosen field is matched as a prefix through LIKE
    ''' with '%' appended, so "FG1" also matches "FG10". Both parameters are added, but the query
    ''' uses only one. Unlike fillmsf, results are not limited to the current branch, and only rows
    ''' with IsEditDel 'C' appear.
    ''' </summary>
    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        Dim s As Integer
        s = 1
        If gridtxtitemno.TextBox1.Text <> "" Then
            sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, TrnMINL.Approvedqty AS Qty, MstItm.CdItem, TrnMINL.Data, TrnMINL.EntNo FROM TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem WHERE TrnMINL.Data = 'FGO' and TrnMINL.IsEditDel='C' and MstItm.ItemNo Like @itemno + '%'  "
        ElseIf gridtxtitemname.TextBox1.Text <> "" Then
            sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, TrnMINL.Approvedqty AS Qty, MstItm.CdItem, TrnMINL.Data, TrnMINL.EntNo FROM TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem WHERE TrnMINL.Data = 'FGO' and TrnMINL.IsEditDel='C' and MstItm.ItemNmE Like @itemname + '%'"
        Else
            Exit Sub
        End If
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@itemno", gridtxtitemno.TextBox1.Text)
        cmd.Parameters.AddWithValue("@itemname", gridtxtitemname.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        ' Clears the grid before listing matches, using the same column layout as fillmsf.
        MSF.Rows = 1
        MSF.Rows = 2
        While dr.Read
            MSF.set_TextMatrix(MSF.Row, 0, MSF.Row)
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) = True Then
                MSF.set_TextMatrix(MSF.Row, 1, dr.GetString(0))
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) = True Then
                MSF.set_TextMatrix(MSF.Row, 2, dr.GetString(1))
            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) = True Then
                MSF.set_TextMatrix(MSF.Row, 3, dr.GetDouble(2))
            End If
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) = True Then
                MSF.set_TextMatrix(MSF.Row, 6, dr.GetInt64(3))
            End If
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) = True Then
                MSF.set_TextMatrix(MSF.Row, 7, dr.GetInt64(5))
            End If
            MSF.Rows += 1
            MSF.Row += 1
            s += 1
        End While

    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Column 7 holds the entry number, so an empty row such as the trailing blank one is ignored.
    ''' CInt handles the negative numbers, since a value such as -3000002 fits in Integer.
    ''' </summary>
    Private Sub MSF_DblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSF.DblClick
        oldcode = MSF.get_TextMatrix(MSF.Row, 7)
        row = MSF.Row
        If MSF.get_TextMatrix(MSF.Row, 7) <> "" Then
            Call builddata(CInt(MSF.get_TextMatrix(MSF.Row, 7)))
        Else
            Exit Sub
        End If
    End Sub

    Private Sub MSF_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent
        ' Enter on a grid row does the same as a double-click.
        If e.keyAscii = 13 Then
            oldcode = MSF.get_TextMatrix(MSF.Row, 7)
            row = MSF.Row
            If MSF.get_TextMatrix(MSF.Row, 7) <> "" Then
                Call builddata(CInt(MSF.get_TextMatrix(MSF.Row, 7)))
            Else
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches to edit mode and loads the chosen entry's item code, number, name, quantity and
    ''' entry number into the inputs; txtcode then names the row for Updateproc and the delete. Save
    ''' reads the grid row, which keeps the stored values until Enter is pressed in txtqty. If no
    ''' FGO row matches, the mode still changes and the inputs keep their previous contents.
    ''' </summary>
    Private Sub builddata(ByVal autono As Integer)

        lblmode.Text = "EDIT MODE"


        sql = "SELECT TrnMINL.CdItem, MstItm.ItemNo, MstItm.ItemNmE, TrnMINL.Approvedqty, TrnMINL.EntNo FROM TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem WHERE TrnMINL.Data = 'FGO' AND TrnMINL.EntNo = @entno"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@entno", autono.ToString)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()

        If dr.Read Then

            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) = True Then
                txtitemcode.Text = dr.GetInt64(0)
            End If

            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) = True Then
                gridtxtitemno.TextBox1.Text = dr.GetString(1)
                gridtxtitemno.gridvis()
            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) = True Then
                gridtxtitemname.TextBox1.Text = dr.GetString(2)
                gridtxtitemname.gridvis()
            End If

            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) = True Then
                txtqty.Text = dr.GetDouble(3)
            End If

            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) = True Then
                txtcode.Text = dr.GetInt64(4)
            End If
        End If
        dr.Close()
        cn.Close()
        ' Returns focus to whichever lookup the radio buttons select, ready for changing the item.
        If rbitemcode.Checked = True Then
            gridtxtitemno.TextBox1.Focus()
        Else
            gridtxtitemname.TextBox1.Focus()
        End If

    End Sub

End Class
End Namespace
