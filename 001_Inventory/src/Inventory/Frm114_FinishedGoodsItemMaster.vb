' Maintains, for each finished-goods item, its list of component items with a PlusMinus value,
' quantity and scrap percentage. These are stored as MstFGIL rows keyed by FGICode, along with the
' item's total weight in MstItm.ItWeight. A finished-goods item is picked by number or name, from
' the left-hand list, or typed fresh; DispFGI or the list click then loads its header and lines
' into the flex grid MSF. Grid editing runs through three floating editors laid over the current
' cell, whose Enter handlers write the cell and move on through columns 2, 4, 6, 8, 10 and 13.
' Saving validates the grid, then InsertData or UpdateData writes inside one transaction on
' ConCommit, with lblmode ("INSERT MODE" or "EDIT MODE") deciding which write and which right
' apply.
Namespace Inventory
Public Class Frm114_FinishedGoodsItemMaster
    Dim cmd, cmd1, cmd2 As SqlClient.SqlCommand
    Dim dr, dr1, dr2, dr3 As SqlClient.SqlDataReader
    ''' <summary>
    ''' ds is reset and refilled on every fillgrid call, so the list shows only the last query's
    ''' result.
    ''' </summary>
    Dim ds As New DataSet
    Dim da As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Row index that dgvitem_KeyPress loads; written only by dgvitem_SelectionChanged.
    ''' </summary>
    Dim rowind As Integer
    ''' <summary>
    ''' Running total of quantities on KG rows, rebuilt from zero in btnsave1_Click and copied to
    ''' txtweight before the write reads it.
    ''' </summary>
    Dim weigh As Double = 0
    ''' <summary>
    ''' Same total, recomputed in txtset_KeyPress whenever a quantity in column 10 is confirmed, so
    ''' txtweight follows entry as it happens.
    ''' </summary>
    Dim weigh1 As Double = 0
    Dim hfqry As String
    Dim genname As String
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    ''' <summary>
    ''' Filled by Get_Right in Load and read by every handler that enables or disables the save,
    ''' delete and print buttons.
    ''' </summary>
    Dim URights As URR

    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    ''' <summary>
    ''' The code field starts with the next free code from getcode, the four pickers get their
    ''' lookup queries, the cell editors start hidden and the list is filled before rights are read.
    ''' Rights then drive the buttons: save needs Add or Edit, delete needs Del, print needs
    ''' Printing.
    ''' </summary>
    Private Sub Frm114_FinishedGoodsItemMaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CenterForm(Me)
        ServerDate()
        txtcode.Text = Convert.ToString(getcode())

        ' The two finished-goods pickers offer only active, approved items of category FINISH
        ' GOODS, one by ItemNo (ordered by CdItem) and one by ItemNmE.
        gridtxtfgino.DbQuery = "select ItemNo from mstitm where ChkActInact=0 and MstItm.Approve='1' and data='ITM' AND ItCate = 'FINISH GOODS' order by CdItem "
        gridtxtfgino.fieldnm = "ItemNo"
        gridtxtfgino.TabNm = "mstitm"
        gridtxtfgino.CheckValue = True
        gridtxtfginame.DbQuery = "select ItemNmE from mstitm where ChkActInact=0  and MstItm.Approve='1'  and data='ITM' AND ItCate = 'FINISH GOODS' Order by ItemNme"
        gridtxtfginame.fieldnm = "ItemNmE"
        gridtxtfginame.TabNm = "mstitm"
        gridtxtfginame.CheckValue = True

        ' The component pickers use the opposite category test, so finished-goods items are not
        ' offered in these lists.
        AtxtsetitemNo.DbQuery = "Select ItemNo from MstItm where ChkActInact=0  and MstItm.Approve='1' and data='ITM' and ItCate<> 'FINISH GOODS' Order By ItemNo"
        AtxtsetitemNo.fieldnm = "ItemNo"
        AtxtsetitemNo.TabNm = "mstitm"
        AtxtsetitemNo.CheckValue = True
        Atxtsetitemname.DbQuery = "Select ItemNmE from MstItm where ChkActInact=0  and MstItm.Approve='1'  and data='ITM' and ItCate<> 'FINISH GOODS' Order By ItemNme"
        Atxtsetitemname.fieldnm = "ItemNmE"
        Atxtsetitemname.TabNm = "mstitm"
        Atxtsetitemname.CheckValue = True
        ' The three cell editors stay hidden until a grid cell is entered; the SetTextBox and
        ' SetATextBox helpers show and place them.
        AtxtsetitemNo.Visible = False
        Atxtsetitemname.Visible = False
        txtset.Visible = False
        Grid_Disp()
        fillgrid()
        gridtxtfgino.Focus()
        Get_Right(UserCode, MDIParent1.FinishedGoodsItemToolStripMenuItem9.Tag, branch, 1, URights)
        Dim Ck1 As String = ""


        ' LblRight shows one letter per granted right in the fixed order A, E, D, F, V, P; a user
        ' with only Add and Printing sees "AP", and one with none sees an empty label.
        If URights.Add = 1 Then
            Ck1 = Ck1 + "A"
        End If
        If URights.Edit = 1 Then
            Ck1 = Ck1 + "E"
        End If
        If URights.Del = 1 Then
            Ck1 = Ck1 + "D"
        End If

        If URights.Fshow = 1 Then
            Ck1 = Ck1 + "F"
        End If
        If URights.VEIW = 1 Then
            Ck1 = Ck1 + "V"
        End If
        If URights.Printing = 1 Then
            Ck1 = Ck1 + "P"
        End If

        LblRight.Text = Ck1
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        ' Save stays enabled if either Add or Edit is granted, because the same button inserts or
        ' updates depending on lblmode; btnsave1_Click checks the right matching the mode again.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Codes are grouped per branch in blocks of one million: integer division of CdItem by 1000000
    ''' gives the branch, so branch 3 owns 3000000 to 3999999. The query takes the highest code in
    ''' that block and adds one, or starts the block at the branch number followed by 000001.
    ''' </summary>
    Private Function getcode() As Integer
        cmd = New SqlClient.SqlCommand("select TOP 1 CdItem as maxcd from MstItm where CdItem/1000000=@Branch order by CdItem desc", cn)
        cmd.Parameters.AddWithValue("@Branch", Convert.ToString(branch))
        cn.Close()
        cn.Open()
        Dim code As String
        ' ExecuteScalar returns Nothing when the branch has no items, and Convert.ToString turns
        ' that into an empty string, which selects the first-code case.
        Dim obj As String = Convert.ToString(cmd.ExecuteScalar())
        If obj.ToString = "" Then
            ' Branch 3 with no items: "3" & "000001" gives "3000001", returned as 3000001.
            code = Convert.ToString(branch) & "000001"
        Else
            ' The text is converted to a number for the addition: "3000042" + 1 gives 3000043.
            code = Convert.ToString(obj + 1)
        End If
        cn.Close()
        Return Convert.ToInt32(code)
    End Function

    ''' <summary>
    ''' Cell positions from the grid are in twips; dividing by 15 turns them into pixels at 15 twips
    ''' per pixel, so a cell at CellLeft 1500 sits 100 pixels from the grid's left edge. This plain
    ''' editor serves every column except 2 and 4.
    ''' </summary>
    Private Sub SetTextBox()
        txtset.Left = MSF.Left + MSF.CellLeft / 15
        txtset.Top = MSF.Top + MSF.CellTop / 15
        txtset.Height = MSF.CellHeight / 15
        txtset.Width = MSF.CellWidth / 15

        txtset.Visible = True

        txtset.Text = MSF.Text
        ' Home then Shift+End selects the whole cell text, so typing replaces it; the keys pass
        ' through the input queue and reach the editor focused on the next line.
        SendKeys.Send("{Home}+{End}")
        txtset.Focus()
    End Sub


    ''' <summary>
    ''' Places the item-number picker over the current cell with the same twip arithmetic as
    ''' SetTextBox and seeds it with the cell text.
    ''' </summary>
    Private Sub SetATextBoxItemNo()
        AtxtsetitemNo.Left = MSF.Left + MSF.CellLeft / 15
        AtxtsetitemNo.Top = MSF.Top + MSF.CellTop / 15
        AtxtsetitemNo.Height = MSF.CellHeight / 15
        AtxtsetitemNo.Width = MSF.CellWidth / 15

        AtxtsetitemNo.Visible = True
        AtxtsetitemNo.Focus()

        AtxtsetitemNo.TextBox1.Text = MSF.Text

        SendKeys.Send("{Home}+{End}")
    End Sub

    ''' <summary>
    ''' Same placement for the item-name picker used on column 4; unlike the number picker, its text
    ''' is set before it takes focus.
    ''' </summary>
    Private Sub SetATextBoxItemName()
        Atxtsetitemname.Left = MSF.Left + MSF.CellLeft / 15
        Atxtsetitemname.Top = MSF.Top + MSF.CellTop / 15
        Atxtsetitemname.Height = MSF.CellHeight / 15
        Atxtsetitemname.Width = MSF.CellWidth / 15
        Atxtsetitemname.Visible = True

        Atxtsetitemname.TextBox1.Text = MSF.Text
        Atxtsetitemname.Focus()
        SendKeys.Send("{Home}+{End}")
    End Sub

    ''' <summary>
    ''' Hides columns 1, 3, 5, 7, 9, 11, 14 and 15 by zero width. The data columns used elsewhere
    ''' are 0 row number, 2 item no, 4 name, 6 unit, 8 PlusMinus, 10 quantity, 12 CdItem and 13
    ''' scrap.
    ''' </summary>
    Private Sub Grid_Disp()
        MSF.ColWidth(1) = 0
        MSF.ColWidth(3) = 0
        MSF.ColWidth(5) = 0
        MSF.ColWidth(7) = 0
        MSF.ColWidth(9) = 0
        MSF.ColWidth(11) = 0
        MSF.ColWidth(14) = 0
        MSF.ColWidth(15) = 0
    End Sub
    ''' <summary>
    ''' Lists only finished-goods items that already have at least one MstFGIL line, since the inner
    ''' join drops items without lines; DISTINCT collapses one row per line into one row per item.
    ''' </summary>
    Private Sub fillgrid()
        ds.Reset()
        sql = "SELECT Distinct MstItm.ItemNo, MstItm.ItemNmE, MstItm.CdItem FROM MstFGIL INNER JOIN MstItm ON MstFGIL.FGICode = MstItm.CdItem" _
            & " WHERE MstItm.Data = 'ITM' AND  MstItm.ItCate = 'FINISH GOODS' and MstItm.ChkActInact=0 and MstItm.Approve='1' ORDER BY MstItm.ItemNo, MstItm.ItemNmE"
        da = New SqlClient.SqlDataAdapter(sql, cn)
        cn.Close()
        cn.Open()

        da.Fill(ds, "MstFGIL")
        ' Cell 2 of each list row is CdItem, which the list click and key handlers read as the
        ' finished-goods code.
        dgvitem.DataSource = ds.Tables(0)
        dgvitem.Columns(1).Width = 250
        cn.Close()
    End Sub

    ''' <summary>
    ''' On Enter with an empty number, focus passes to the name picker so the item can be chosen by
    ''' name instead.
    ''' </summary>
    Private Sub gridtxtfgino_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtfgino.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            If gridtxtfgino.TextBox1.Text = "" Then
                gridtxtfginame.TextBox1.Focus()
                Exit Sub
            End If

            ' Only the first row of this ordered list is read, so the match below succeeds only
            ' when the typed number comes first in ItemNo order. That case loads the list row at
            ' rowind through dgvitem_KeyPress, which needs the Enter key in e; any other number
            ' sets INSERT MODE.
            sql = "SELECT Distinct MstItm.ItemNo, MstItm.ItemNmE, MstItm.CdItem FROM MstFGIL INNER JOIN MstItm ON MstFGIL.FGICode = MstItm.CdItem" _
                & " WHERE MstItm.Data = 'ITM' AND  MstItm.ItCate = 'FINISH GOODS' and MstItm.ChkActInact=0  and MstItm.Approve='1' and MstItm.Approve='1' and MstItm.Approve='1' ORDER BY MstItm.ItemNo, MstItm.ItemNmE"
            cn.Close()
            cn.Open()

            cmd = New SqlClient.SqlCommand(sql, cn)
            dr = cmd.ExecuteReader
            If dr.Read Then
                If gridtxtfgino.TextBox1.Text = dr.GetString(0) Then
                    dgvitem_KeyPress(sender, e)
                Else
                    lblmode.Text = "INSERT MODE"
                End If
            End If
            ' Looked up in MstItm by ItemNo without the category filter. A hit fills the name and
            ' code fields and opens editing at row 1, column 2, while a miss sends focus to the
            ' name picker.
            sql = "select ItemNmE,CdItem from MstItm where ItemNo=@ItemNo "
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ItemNo", gridtxtfgino.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then
                gridtxtfginame.TextBox1.Text = dr.GetString(0)
                txtcode.Text = dr.GetInt64(1)
                MSF.Row = 1
                MSF.Col = 2
                SetATextBoxItemNo()
            Else
                gridtxtfginame.TextBox1.Focus()
            End If
            cn.Close()
        End If
    End Sub
    ''' <summary>
    ''' An empty name on Enter is refused with a message and focus stays on the name picker.
    ''' </summary>
    Private Sub gridtxtfginame_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtfginame.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            If gridtxtfginame.TextBox1.Text = "" Then
                MsgBox("Please Enter Finish Goods Item Name !!", MsgBoxStyle.Information, MsgTitle)
                gridtxtfginame.TextBox1.Focus()
                Exit Sub
            End If
            ' When the name belongs to a finished-goods item that already has lines, DispFGI loads
            ' it for editing; otherwise nothing is loaded here.
            sql = "SELECT Distinct MstItm.ItemNo, MstItm.ItemNmE, MstItm.CdItem FROM MstFGIL INNER JOIN MstItm ON MstFGIL.FGICode = MstItm.CdItem" _
                 & " WHERE MstItm.Data = 'ITM' AND  MstItm.ItCate = 'FINISH GOODS' AND MstItm.ItemNme = @ItemNme"
            cn.Close()
            cn.Open()

            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ItemNme", gridtxtfginame.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then
                If gridtxtfginame.TextBox1.Text = dr.GetString(1) Then
                    DispFGI(dr.GetValue(2))
                Else

                End If
            End If
            ' Fills the number and code fields from MstItm by name; an unknown name stops here
            ' with focus back on the name picker, before any grid editing starts.
            sql = "select ItemNo,CdItem from MstItm where ItemNme=@ItemNme "
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ItemNme", gridtxtfginame.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then
                gridtxtfgino.TextBox1.Text = dr.GetString(0)
                txtcode.Text = dr.GetInt64(1)

            Else
                MsgBox("Enter Proper Finish Goods Item Name", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtfginame.TextBox1.Focus()
                cn.Close()
                Exit Sub
            End If
            cn.Close()
            ' Editing starts at row 1 in the item-number column, whether the item was loaded by
            ' DispFGI or is new.
            MSF.Row = 1
            MSF.Col = 2

            SetATextBoxItemNo()
        End If
    End Sub

    ''' <summary>
    ''' Enter on a grid cell opens the editor matching the column: number picker for 2, name picker
    ''' for 4, plain text box for all others. MSF_ClickEvent below does the same on a click.
    ''' </summary>
    Private Sub MSF_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent
        If e.keyAscii = 13 Then
            If MSF.Col = 2 Then
                SetATextBoxItemNo()
            ElseIf MSF.Col = 4 Then
                SetATextBoxItemName()
            Else
                SetTextBox()
            End If
        End If
    End Sub

    Private Sub MSF_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.ClickEvent
        If MSF.Col = 2 Then
            SetATextBoxItemNo()
        ElseIf MSF.Col = 4 Then
            SetATextBoxItemName()
        Else
            SetTextBox()
        End If
    End Sub

    ''' <summary>
    ''' Enter confirms an item number for the current row: a repeat check, then a lookup of name,
    ''' unit and code, then a move to the next cell.
    ''' </summary>
    Private Sub AtxtsetitemNo_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtxtsetitemNo.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            Dim i As Integer
            Dim strItemno As String
            ' The last grid row is the blank entry row, so rows 1 to Rows - 2 hold entered items.
            ' The current cell already holds the typed text, mirrored in by
            ' AtxtsetitemNo_TTextChanged, so with "A12" on rows 1 and 3, Enter on row 3 finds row
            ' 1 and refuses.
            Dim rowcount As Integer = MSF.Rows - 2
            i = 1
            For i = 1 To MSF.Rows - 2
                strItemno = MSF.TextMatrix(i, 2)
                If i <> MSF.Row And MSF.TextMatrix(MSF.Row, 2) = strItemno Then
                    MsgBox("Item No. Can't Be Reapeted", MsgBoxStyle.OkOnly, MsgTitle)
                    AtxtsetitemNo.gridvis()
                    Exit Sub
                Else
                End If
            Next i
            MSF.Text = AtxtsetitemNo.TextBox1.Text
            MSF.TextMatrix(MSF.Row, 0) = MSF.Row
            ' An empty number hands the row to the name picker so the item can be found by name.
            If AtxtsetitemNo.TextBox1.Text = "" Then
                MSF.Row = MSF.Row
                MSF.Col = 4
                SetATextBoxItemName()
                Exit Sub
            End If
            ' The unit name comes from the MstGen row with MstName 'UNIT' joined on PurchaseUnit;
            ' an item with no such unit row counts as not found and the user is asked again.
            sql = "SELECT MstItm.ItemNmE, MstGen.Name,cdItem FROM MstItm INNER JOIN MstGen ON MstItm.PurchaseUnit = MstGen.MstID WHERE MstItm.ChkActInact=0  and MstItm.Approve='1' and MstItm.Approve='1' And MstGen.MstName = 'UNIT' And ItemNo=@ItemNo"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ItemNo", AtxtsetitemNo.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then
                MSF.TextMatrix(MSF.Row, 4) = dr.GetString(0)
                MSF.TextMatrix(MSF.Row, 6) = dr.GetString(1)
                MSF.TextMatrix(MSF.Row, 12) = dr.GetInt64(2)
                ' Setting column 6 here makes the move below land on column 8, skipping the unit
                ' cell the lookup just filled.
                MSF.Col = 6
            Else
                MsgBox("Please Enter Valid Item Code !!", MsgBoxStyle.Information, MsgTitle)
                MSF.Row = MSF.Row
                MSF.Col = 2
                SetATextBoxItemNo()
                Exit Sub
            End If

            ' Column order for moving on is 2, 4, 6, 8, 10; from 10 the row advances, adding a
            ' blank row when the current one is the last.
            If MSF.Col = 2 Then
                MSF.Col = 4
            ElseIf MSF.Col = 4 Then
                MSF.Col = 6
            ElseIf MSF.Col = 6 Then
                MSF.Col = 8
            ElseIf MSF.Col = 8 Then
                MSF.Col = 10
            ElseIf MSF.Col = 10 Then
                If MSF.Row = MSF.Rows - 1 Then
                    MSF.Rows = MSF.Rows + 1
                End If
                MSF.Row = MSF.Row + 1
                MSF.Col = 1
            End If
            If MSF.Col = 2 Then
                SetATextBoxItemNo()
            ElseIf MSF.Col = 4 Then
                SetATextBoxItemName()
            Else
                SetTextBox()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter confirms an item name for the current row. On rows after the first, an empty name ends
    ''' line entry and moves focus to the save button; on row 1 it goes on to the checks below.
    ''' </summary>
    Private Sub Atxtsetitemname_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Atxtsetitemname.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF.TextMatrix(MSF.Row, 0) = MSF.Row
            If MSF.Row > 1 Then
                If Atxtsetitemname.TextBox1.Text = "" Then
                    btnsave1.Focus()
                    Exit Sub
                End If
            End If

            Dim i As Integer
            ' Names are compared over rows 1 to Rows - 1, including the blank entry row, against
            ' the picker text rather than the cell.
            For i = 1 To MSF.Rows - 1
                If i <> MSF.Row And Atxtsetitemname.TextBox1.Text = MSF.TextMatrix(i, 4) Then
                    MsgBox("Item already exist.", MsgBoxStyle.Exclamation)
                    Atxtsetitemname.Focus()
                    Exit Sub
                End If
            Next
            MSF.Text = Atxtsetitemname.TextBox1.Text
            If Atxtsetitemname.TextBox1.Text = "" Then
                MsgBox("Please Enter The Item Name !!", MsgBoxStyle.Information, MsgTitle)
                MSF.Row = MSF.Row
                MSF.Col = 4
                SetATextBoxItemName()
                Exit Sub
            End If
            ' Reverse of the number lookup: the item number, unit and code come from the name,
            ' with the same active, approved and UNIT filters.
            sql = "SELECT MstItm.ItemNo, MstGen.Name,cdItem " _
                 & "FROM MstItm INNER JOIN MstGen ON MstItm.PurchaseUnit = MstGen.MstID " _
                 & "WHERE MstItm.ChkActInact=0 and MstItm.Approve='1' And MstGen.MstName = 'UNIT' And ItemNmE=@ItemNmE"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ItemNmE", Atxtsetitemname.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then
                MSF.TextMatrix(MSF.Row, 2) = dr.GetString(0)
                MSF.TextMatrix(MSF.Row, 6) = dr.GetString(1)
                MSF.TextMatrix(MSF.Row, 12) = dr.GetInt64(2)
                ' As in the number handler, column 6 here means the next editor opens on column 8.
                MSF.Col = 6
            Else
                MsgBox("Please Enter Valid Item Name !!", MsgBoxStyle.Information, MsgTitle)
                MSF.Row = MSF.Row
                MSF.Col = 4
                SetATextBoxItemName()
                Exit Sub
            End If
            ' This chain also steps from 10 to 13 and from 13 to the next row's item number.
            If MSF.Col = 2 Then
                MSF.Col = 4
            ElseIf MSF.Col = 4 Then
                MSF.Col = 6
            ElseIf MSF.Col = 6 Then
                MSF.Col = 8
            ElseIf MSF.Col = 8 Then
                MSF.Col = 10
            ElseIf MSF.Col = 10 Then
                MSF.Col = 13
            ElseIf MSF.Col = 13 Then
                If MSF.Row = MSF.Rows - 1 Then
                    MSF.Rows = MSF.Rows + 1
                End If
                MSF.Row = MSF.Row + 1
                MSF.Col = 2
            End If

            If MSF.Col = 2 Then
                SetATextBoxItemNo()
            ElseIf MSF.Col = 4 Then
                SetATextBoxItemName()
            Else
                SetTextBox()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter writes the plain editor's text into the cell and moves on; columns 10 and 13 carry
    ''' extra rules.
    ''' </summary>
    Private Sub txtset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtset.KeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF.Text = txtset.Text
            If MSF.Col = 2 Then
                MSF.Col = 4
            ElseIf MSF.Col = 4 Then
                MSF.Col = 6
            ElseIf MSF.Col = 6 Then
                MSF.Col = 8
            ElseIf MSF.Col = 8 Then
                MSF.Col = 10
            ElseIf MSF.Col = 10 Then
                ' The weight is the sum of quantities on rows whose unit reads KG in any letter
                ' case: rows with 2.5 KG, 1.25 kg and 4 NOS give 3.75. Val reads the leading
                ' number, so an empty or non-numeric quantity adds 0.
                weigh1 = 0
                For i As Integer = 1 To MSF.Rows - 1
                    If MSF.TextMatrix(i, 6).ToUpper() = "KG" Then
                        weigh1 += Val(MSF.TextMatrix(i, 10))
                    End If
                Next
                txtweight.Text = Math.Round(weigh1, 3)
                ' Only KG rows get a scrap entry in column 13; other rows go straight to the next
                ' row's item number, with both pickers cleared so the new row starts empty.
                If MSF.TextMatrix(MSF.Row, 6).ToUpper() = "KG" Then
                    MSF.Col = 13
                Else
                    If MSF.Row = MSF.Rows - 1 Then
                        MSF.Rows = MSF.Rows + 1
                    End If
                    MSF.Row = MSF.Row + 1
                    AtxtsetitemNo.TextBox1.Text = ""
                    Atxtsetitemname.TextBox1.Text = ""
                    MSF.Col = 2
                End If

            ElseIf MSF.Col = 13 Then
                ' A scrap value above 1000 keeps the editor on column 13; 1000 itself is accepted.
                If Val(MSF.TextMatrix(MSF.Row, 13)) > 1000 Then
                    MsgBox("Scrap % Should not greater than 1000%", MsgBoxStyle.Information)
                    MSF.Col = 13
                Else
                    If MSF.Row = MSF.Rows - 1 Then
                        MSF.Rows = MSF.Rows + 1
                    End If
                    MSF.Row = MSF.Row + 1
                    AtxtsetitemNo.TextBox1.Text = ""
                    Atxtsetitemname.TextBox1.Text = ""
                    MSF.Col = 2
                End If
            End If
            ' Every path ends by opening the editor for the column chosen above.
            If MSF.Col = 2 Then
                SetATextBoxItemNo()
            ElseIf MSF.Col = 4 Then
                SetATextBoxItemName()
            Else
                SetTextBox()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each editor hides itself when focus leaves, so only the one in use is visible.
    ''' </summary>
    Private Sub AtxtsetitemNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtsetitemNo.Leave
        AtxtsetitemNo.Visible = False
    End Sub

    Private Sub Atxtsetitemname_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtsetitemname.Leave
        Atxtsetitemname.Visible = False
    End Sub

    Private Sub txtset_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset.Leave
        txtset.Visible = False
    End Sub

    ''' <summary>
    ''' Clicking a list row loads that finished-goods item for editing; a header click (row -1) and
    ''' a row with no code are ignored.
    ''' </summary>
    Private Sub dgvitem_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvitem.CellClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        lblmode.Text = "EDIT MODE"
        weigh = 0
        weigh1 = 0
        If IsDBNull(dgvitem.Rows(e.RowIndex).Cells(2).Value) Then
            Exit Sub
        End If
        Dim FGI As String
        FGI = dgvitem.Rows(e.RowIndex).Cells(2).Value

        ' The header read joins MstFGIL, so a code with no lines returns nothing and the header
        ' fields keep their previous values.
        sql = "SELECT DISTINCT MstItm.ItemNo, MstItm.ItemNmE, MstItm.CdItem,MstItm.ItWeight FROM MstFGIL " _
                & "INNER JOIN MstItm ON MstFGIL.FGICode = MstItm.CdItem WHERE MstItm.Data = 'ITM' AND MstItm.ItCate = 'FINISH GOODS' And MstFGIL.FGICode=@FGICode ORDER BY MstItm.ItemNo, MstItm.ItemNmE"

        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@FGICode", FGI.ToString())
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' A field is copied only when it is neither DBNull nor a single space;
            ' Convert.ToString gives an empty string for DBNull, so the first test does not throw
            ' even though And evaluates both sides.
            If Not (Convert.ToString(dr.GetValue(0)) = " ") And Not IsDBNull(dr.GetValue(0)) Then
                gridtxtfgino.TextBox1.Text = dr.GetString(0)
                gridtxtfgino.gridvis()
            End If
            If Not (Convert.ToString(dr.GetValue(1)) = " ") And Not IsDBNull(dr.GetValue(1)) Then
                gridtxtfginame.TextBox1.Text = dr.GetString(1)
                gridtxtfginame.gridvis()
            End If
            If Not (Convert.ToString(dr.GetValue(2)) = " ") And Not IsDBNull(dr.GetValue(2)) Then
                txtcode.Text = dr.GetInt64(2).ToString()
            End If
            If Not (Convert.ToString(dr.GetValue(3)) = " ") And Not IsDBNull(dr.GetValue(3)) Then
                txtweight.Text = Math.Round(dr.GetDouble(3), 3)
            End If
        End If
        cn.Close()
        ' Dropping to one row and back to two clears every data row and leaves a blank row 1 under
        ' the header.
        MSF.Rows = 1
        MSF.Rows = 2
        ' Lines come back in MstFGIL.AutoNo order, the same order DispFGI uses.
        sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, MstGen.Name AS UNIT, MstFGIL.PlusMinus, MstFGIL.Qty," _
                & " MstItm.CdItem, MstFGIL.Scrap FROM MstGen INNER JOIN MstItm ON MstGen.MstID = MstItm.PurchaseUnit" _
                & " INNER JOIN MstFGIL ON MstItm.CdItem = MstFGIL.CdItem WHERE MstGen.MstName = 'UNIT' AND MstFGIL.FGICode=@FGICode ORDER BY MstFGIL.AutoNo"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@FGICode", FGI.ToString())
        dr = cmd.ExecuteReader
        ' Each line fills the current row, then adds a row and moves to it, so n lines leave rows
        ' 1 to n filled and row n + 1 blank and current, the layout the save loops over 1 to Rows
        ' - 2 expect.
        Do While dr.Read
            MSF.TextMatrix(MSF.Row, 0) = MSF.Row
            If Not (Convert.ToString(dr.GetValue(0)) = " ") And Not IsDBNull(dr.GetValue(0)) Then
                MSF.TextMatrix(MSF.Row, 2) = dr.GetString(0)
            End If
            If Not (Convert.ToString(dr.GetValue(1)) = " ") And Not IsDBNull(dr.GetValue(1)) Then
                MSF.TextMatrix(MSF.Row, 4) = dr.GetString(1)
            End If
            If Not (Convert.ToString(dr.GetValue(2)) = " ") And Not IsDBNull(dr.GetValue(2)) Then
                MSF.TextMatrix(MSF.Row, 6) = dr.GetString(2)
            End If
            If Not (Convert.ToString(dr.GetValue(3)) = " ") And Not IsDBNull(dr.GetValue(3)) Then
                MSF.TextMatrix(MSF.Row, 8) = dr.GetString(3)
            End If
            If Not (Convert.ToString(dr.GetValue(4)) = " ") And Not IsDBNull(dr.GetValue(4)) Then
                MSF.TextMatrix(MSF.Row, 10) = dr.GetDouble(4)
            End If
            If Not (Convert.ToString(dr.GetValue(5)) = " ") And Not IsDBNull(dr.GetValue(5)) Then
                MSF.TextMatrix(MSF.Row, 12) = dr.GetInt64(5)
            End If
            If Not (Convert.ToString(dr.GetValue(6)) = " ") And Not IsDBNull(dr.GetValue(6)) Then
                ' Scrap is taken through Item, so whatever numeric type the column has is shown as
                ' text.
                MSF.TextMatrix(MSF.Row, 13) = dr.Item(6)
            End If
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
        Loop
        cn.Close()
        ' The finished-goods pickers stay locked while an existing item is loaded; newdata unlocks
        ' them. Save and delete follow the Edit and Del rights.
        gridtxtfgino.Enabled = False
        gridtxtfginame.Enabled = False
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
    End Sub

    Private Sub dgvitem_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvitem.SelectionChanged
        ' Mono also raises SelectionChanged while the grid is refilled and has no current row.
        If dgvitem.Rows.Count > 1 AndAlso dgvitem.CurrentRow IsNot Nothing Then
            ' rowind is the current row's index less one, except at index 0: index 12 gives 11.
            ' It is read from CurrentRow.Index, since the row's ToString text differs between
            ' frameworks.
            rowind = If(dgvitem.CurrentRow.Index = 0, 0, dgvitem.CurrentRow.Index - 1)
        End If
    End Sub

    ''' <summary>
    ''' Buttons are reset from rights on any key, but only Enter loads a row, through DispFGI. The
    ''' row used is rowind, not CurrentRow: with the current row at 5, row 4 is loaded, and at 0,
    ''' row 0.
    ''' </summary>
    Private Sub dgvitem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvitem.KeyPress
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)

        If (Asc(e.KeyChar) = 13) Then
            lblmode.Text = "EDIT MODE"
            weigh = 0
            weigh1 = 0
            If IsDBNull(dgvitem.Rows(rowind).Cells(2).Value) Then
                Exit Sub
            End If
            Dim FGI As String
            FGI = dgvitem.Rows(rowind).Cells(2).Value
            DispFGI(FGI)
        End If
    End Sub
    ''' <summary>
    ''' Same loading as dgvitem_CellClick for the code in STR, except that the header read also
    ''' requires an active, approved item and the method ends by opening the item-number editor.
    ''' Unlike the list click, it leaves the save and delete buttons as they are.
    ''' </summary>
    Private Sub DispFGI(ByVal STR As String)
        lblmode.Text = "EDIT MODE"
        sql = "SELECT DISTINCT MstItm.ItemNo, MstItm.ItemNmE, MstItm.CdItem,MstItm.ItWeight FROM MstFGIL " _
            & "INNER JOIN MstItm ON MstFGIL.FGICode = MstItm.CdItem WHERE MstItm.Data = 'ITM' AND MstItm.ItCate = 'FINISH GOODS' And MstFGIL.FGICode=@FGICode and MstItm.ChkActInact=0 and MstItm.Approve='1' ORDER BY MstItm.ItemNo, MstItm.ItemNmE"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@FGICode", STR.ToString())

        dr = cmd.ExecuteReader
        If dr.Read Then
            If Not (Convert.ToString(dr.GetValue(0)) = " ") And Not IsDBNull(dr.GetValue(0)) Then
                gridtxtfgino.TextBox1.Text = dr.GetString(0)
                gridtxtfgino.gridvis()
            End If
            If Not (Convert.ToString(dr.GetValue(1)) = " ") And Not IsDBNull(dr.GetValue(1)) Then
                gridtxtfginame.TextBox1.Text = dr.GetString(1)
                gridtxtfginame.gridvis()
            End If
            If Not (Convert.ToString(dr.GetValue(2)) = " ") And Not IsDBNull(dr.GetValue(2)) Then
                txtcode.Text = dr.GetInt64(2).ToString()
            End If
            If Not (Convert.ToString(dr.GetValue(3)) = " ") And Not IsDBNull(dr.GetValue(3)) Then
                txtweight.Text = Math.Round(dr.GetDouble(3), 3)
            End If
        End If
        cn.Close()
        MSF.Rows = 1
        MSF.Rows = 2
        sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, MstGen.Name AS UNIT, MstFGIL.PlusMinus, MstFGIL.Qty," _
            & " MstItm.CdItem, MstFGIL.scrap  FROM MstGen INNER JOIN MstItm ON MstGen.MstID = MstItm.PurchaseUnit" _
            & " INNER JOIN MstFGIL ON MstItm.CdItem = MstFGIL.CdItem WHERE MstGen.MstName = 'UNIT' AND MstFGIL.FGICode=@FGICode  ORDER BY MstFGIL.AutoNo"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@FGICode", STR.ToString())

        dr = cmd.ExecuteReader
        Do While dr.Read
            MSF.TextMatrix(MSF.Row, 0) = MSF.Row
            If Not (Convert.ToString(dr.GetValue(0)) = " ") And Not IsDBNull(dr.GetValue(0)) Then
                MSF.TextMatrix(MSF.Row, 2) = dr.GetString(0)
            End If
            If Not (Convert.ToString(dr.GetValue(1)) = " ") And Not IsDBNull(dr.GetValue(1)) Then
                MSF.TextMatrix(MSF.Row, 4) = dr.GetString(1)
            End If
            If Not (Convert.ToString(dr.GetValue(2)) = " ") And Not IsDBNull(dr.GetValue(2)) Then
                MSF.TextMatrix(MSF.Row, 6) = dr.GetString(2)
            End If
            If Not (Convert.ToString(dr.GetValue(3)) = " ") And Not IsDBNull(dr.GetValue(3)) Then
                MSF.TextMatrix(MSF.Row, 8) = dr.GetString(3)
            End If
            If Not (Convert.ToString(dr.GetValue(4)) = " ") And Not IsDBNull(dr.GetValue(4)) Then
                MSF.TextMatrix(MSF.Row, 10) = dr.GetDouble(4)
            End If
            If Not (Convert.ToString(dr.GetValue(5)) = " ") And Not IsDBNull(dr.GetValue(5)) Then
                MSF.TextMatrix(MSF.Row, 12) = dr.GetInt64(5)
            End If
            If Not (Convert.ToString(dr.GetValue(6)) = " ") And Not IsDBNull(dr.GetValue(6)) Then
                MSF.TextMatrix(MSF.Row, 13) = dr.Item(6)
            End If
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
        Loop
        cn.Close()
        gridtxtfgino.Enabled = False
        gridtxtfginame.Enabled = False
        ' Editing resumes at the first line's item number.
        MSF.Row = 1
        MSF.Col = 2
        SetATextBoxItemNo()
        AtxtsetitemNo.gridvis()
    End Sub

    ''' <summary>
    ''' Clears the form for a new entry; save is then allowed only with the Add right.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        newdata()
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub

    ''' <summary>
    ''' Validates the header and grid, then routes to UpdateData when MstFGIL already holds lines
    ''' for the code in txtcode, and to InsertData otherwise.
    ''' </summary>
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click

        If gridtxtfginame.TextBox1.Text = "" Then
            MsgBox("Enter Finish Goods Item Name", MsgBoxStyle.OkOnly, MsgTitle)
            gridtxtfginame.TextBox1.Focus()
            Exit Sub
        End If
        Dim fginame As String = ""
        ' The name is matched as a prefix with LIKE, so "BOLT" passes when an active
        ' finished-goods item named "BOLT M8" exists. ExecuteScalar returns Nothing on no match,
        ' which VB treats as equal to "" in the test below.
        sql = "select ItemNmE from mstitm where ChkActInact=0  and MstItm.Approve='1' and data='ITM' AND ItCate = 'FINISH GOODS' AND ItemNme Like @ItemNme + '%'"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNme", gridtxtfginame.TextBox1.Text)
        fginame = cmd.ExecuteScalar()
        If fginame = "" Then
            MsgBox("Enter Proper Finish Goods Item Name", MsgBoxStyle.OkOnly, MsgTitle)
            gridtxtfginame.TextBox1.Focus()
            Exit Sub
        End If
        ' The right checked depends on the mode: INSERT MODE needs Add, EDIT MODE needs Edit.
        ' Without it, newdata clears the form and nothing is written.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        If btnsave1.Enabled = False Then

            newdata()
        End If
        If btnsave1.Enabled = False Then
            Exit Sub
        End If
        ' Weight is recomputed over all rows with the same KG-only sum as in txtset_KeyPress, and
        ' copied to txtweight below before the write reads it.
        weigh = 0
        For i As Integer = 1 To MSF.Rows - 1
            If MSF.TextMatrix(i, 6).ToUpper() = "KG" Then
                weigh += Val(MSF.TextMatrix(i, 10))
            End If
        Next

        Dim check, key As Integer
        check = MSF.Rows - 2
        Dim istrItemno As Integer
        Dim strItemno, strGrpname As String
        Dim Rowcount As Integer = MSF.Rows - 2
        key = 1
        ' Every pair of distinct rows among 1 to Rows - 2 is compared on item number; any equal
        ' pair, including two blank numbers, stops the save with the number picker cleared.
        For key = 1 To MSF.Rows - 2
            For I As Integer = 1 To MSF.Rows - 2
                strItemno = MSF.TextMatrix(I, 2)
                If key <> I Then
                    If MSF.TextMatrix(key, 2) = MSF.TextMatrix(I, 2) Then
                        MsgBox("Item No. Can't Be Reapeted", MsgBoxStyle.OkOnly, MsgTitle)
                        AtxtsetitemNo.TextBox1.Text = ""
                        AtxtsetitemNo.gridvis()
                        Exit Sub
                    Else

                    End If
                End If
            Next I
        Next key

        txtweight.Text = Math.Round(weigh, 3)
        ' Non-KG rows have their scrap forced to 0, so only KG lines store scrap.
        For i As Integer = 1 To MSF.Rows - 2
            If MSF.TextMatrix(i, 6).ToUpper() = "KG" Then

            Else
                MSF.TextMatrix(i, 13) = 0
            End If
        Next
        ' The first row with scrap over 1000 gets the editor reopened on its scrap cell.
        For i As Integer = 1 To MSF.Rows - 2
            If Val(MSF.TextMatrix(i, 13)) > 1000 Then
                MSF.Row = i
                MSF.Col = 13
                MsgBox("Scrap % Should Not Greater Than 1000%", MsgBoxStyle.Information)
                SetTextBox()
                Exit Sub
            End If
        Next
        ' The choice between update and insert rests on existing MstFGIL lines, not on lblmode;
        ' InsertData itself acts only in INSERT MODE.
        sql = "Select FGICODE from MstFGIL where FGICODE=@FGICODE"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@FGICODE", txtcode.Text)
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            istrItemno = dr.GetInt64(0)
            If txtcode.Text = dr.GetInt64(0) Then
                UpdateData(istrItemno)
            Else
                InsertData()
            End If

        Else
            InsertData()
        End If
        cn.Close()
    End Sub

    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        DeleteData()
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Resets the form to INSERT MODE: header fields and pickers cleared and unlocked, grid cleared
    ''' to one blank row, list refreshed.
    ''' </summary>
    Sub newdata()

        ' txtcode is cleared rather than refilled from getcode, so the code for the next save
        ' comes from the picker lookups.
        txtcode.Text = ""
        gridtxtfgino.Enabled = True
        gridtxtfgino.TextBox1.Text = ""
        gridtxtfgino.gridvis()
        gridtxtfginame.Enabled = True
        gridtxtfginame.TextBox1.Text = ""
        gridtxtfginame.gridvis()
        txtweight.Text = ""
        MSF.Rows = 1
        MSF.Rows = 2
        lblmode.Text = "INSERT MODE"
        fillgrid()
        gridtxtfgino.Focus()
    End Sub

    ''' <summary>
    ''' Runs only in INSERT MODE. The transaction opens before the confirmation prompt and is
    ''' committed either way; declining commits nothing and reports "Data Not Inserted" because no
    ''' row was counted. After a commit the form is reset and the list refreshed.
    ''' </summary>
    Sub InsertData()
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            Try
                Dim rowaffected As Integer = 0
                Dim i, Recaffected As Integer
                If ConCommit.State = ConnectionState.Closed Then
                    ConCommit.Open()
                End If

                Trans = ConCommit.BeginTransaction
                CmdCommit.Transaction = Trans

                If MsgBox("Are You Sure Want To Insert Record", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                    ' The total weight is written to the finished-goods item's own MstItm row.
                    sql = "update MstItm set ItWeight = @ItWeight where Cditem=@Cditem"
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@ItWeight", txtweight.Text)
                    CmdCommit.Parameters.AddWithValue("@Cditem", txtcode.Text)
                    CmdCommit.ExecuteNonQuery()
                    ' One MstFGIL row per grid row with an item number, over rows 1 to Rows - 2,
                    ' so the blank entry row is not sent; rowaffected counts them.
                    For i = 1 To MSF.Rows - 2
                        If MSF.TextMatrix(i, 2) <> "" Then
                            sql = "insert into MstFGIL(CdItem,ItemName,PlusMinus,Qty,FGICode, Scrap) Values(@CdItem,@ItemName,@PlusMinus,@Qty,@FGICode,@Scrap) "
                            CmdCommit.CommandText = sql
                            CmdCommit.Connection = ConCommit
                            CmdCommit.Parameters.Clear()
                            CmdCommit.Parameters.AddWithValue("@CdItem", MSF.TextMatrix(i, 12))
                            CmdCommit.Parameters.AddWithValue("@ItemName", MSF.TextMatrix(i, 4))
                            CmdCommit.Parameters.AddWithValue("@PlusMinus", MSF.TextMatrix(i, 8))
                            ' Quantity goes out formatted with the pattern 0.00, so 2.5 is sent as
                            ' 2.50.
                            CmdCommit.Parameters.AddWithValue("@Qty", Microsoft.VisualBasic.Compatibility.VB6.Support.Format(MSF.TextMatrix(i, 10), "0.00"))
                            CmdCommit.Parameters.AddWithValue("@FGICode", txtcode.Text)
                            CmdCommit.Parameters.AddWithValue("@Scrap", MSF.TextMatrix(i, 13))
                            CmdCommit.ExecuteNonQuery()

                            rowaffected = rowaffected + 1
                        End If
                    Next
                End If
                Trans.Commit()
                If rowaffected > 0 Then
                    MsgBox("Data is Successful Inserted !!!", MsgBoxStyle.OkOnly, MsgTitle)
                Else
                    MsgBox("Data Not Inserted !!!", MsgBoxStyle.OkOnly, MsgTitle)
                End If

            Catch ex As Exception
                Try
                    ' After Commit or Rollback, a transaction's Connection is Nothing, so this
                    ' test rolls back only a transaction still open.
                    If Trans.Connection IsNot Nothing Then
                        Trans.Rollback()
                    End If
                Catch exRollback As SqlClient.SqlException
                    If Trans.Connection IsNot Nothing Then
                        MsgBox("An exception of type " + exRollback.GetType().ToString() +
                                      " was encountered while attempting to roll back the transaction.")
                    End If

                End Try
                MsgBox("Data Not Inserted " + Chr(13) + "An exception of type " + ex.GetType().ToString() +
                               " was encountered while inserting the data.")
                ' Exit Sub skips the form reset, so the user's entries stay for another try; the
                ' Finally block still runs and closes the connection.
                Exit Sub

            Finally
                ' The command, connection and transaction are released after every attempt; each
                ' write method reopens ConCommit when it finds it closed.
                CmdCommit.Dispose()
                ConCommit.Close()
                Trans.Dispose()
            End Try
            newdata()
            fillgrid()
            gridtxtfgino.gridvis()

        End If
    End Sub
    ''' <summary>
    ''' Replaces the lines of FGIcode wholesale: all its MstFGIL rows are deleted, the weight is
    ''' written and the grid rows are inserted again. All of this runs in one transaction, so a
    ''' failure part way also rolls back the delete.
    ''' </summary>
    Sub UpdateData(ByVal FGIcode As Integer)
        Try
            Dim i As Integer
            If ConCommit.State = ConnectionState.Closed Then
                ConCommit.Open()
            End If

            Trans = ConCommit.BeginTransaction
            CmdCommit.Transaction = Trans
            ' As in InsertData, the transaction begins before the prompt; declining commits an
            ' empty transaction, and the form is still reset below.
            If MsgBox("Are You Sure Want To Update Record", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                sql = "Delete from MstFGIL where FGICode=@FGICode"
                CmdCommit.CommandText = sql
                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@FGICode", FGIcode.ToString)
                CmdCommit.ExecuteNonQuery()
                sql = "update MstItm set ItWeight = @ItWeight where Cditem=@Cditem"
                CmdCommit.CommandText = sql
                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@ItWeight", txtweight.Text)
                CmdCommit.Parameters.AddWithValue("@Cditem", txtcode.Text)
                CmdCommit.ExecuteNonQuery()
                ' Same insert loop as InsertData, over rows 1 to Rows - 2 that have an item
                ' number.
                For i = 1 To MSF.Rows - 2
                    If MSF.TextMatrix(i, 2) <> "" Then
                        sql = "insert into MstFGIL(CdItem,ItemName,PlusMinus,Qty,FGICode, Scrap) Values(@CdItem,@ItemName,@PlusMinus,@Qty,@FGICode,@Scrap) "
                        CmdCommit.CommandText = sql
                        CmdCommit.Connection = ConCommit
                        CmdCommit.Parameters.Clear()
                        CmdCommit.Parameters.AddWithValue("@CdItem", MSF.TextMatrix(i, 12))
                        CmdCommit.Parameters.AddWithValue("@ItemName", MSF.TextMatrix(i, 4))
                        CmdCommit.Parameters.AddWithValue("@PlusMinus", MSF.TextMatrix(i, 8))
                        CmdCommit.Parameters.AddWithValue("@Qty", Microsoft.VisualBasic.Compatibility.VB6.Support.Format(MSF.TextMatrix(i, 10), "0.00"))
                        CmdCommit.Parameters.AddWithValue("@FGICode", txtcode.Text)
                        CmdCommit.Parameters.AddWithValue("@Scrap", MSF.TextMatrix(i, 13))
                        CmdCommit.ExecuteNonQuery()
                    End If
                Next
                MsgBox("Data is Successful Updated !!!", MsgBoxStyle.OkOnly, MsgTitle)
            End If
            Trans.Commit()

        Catch ex As Exception
            Try
                If Trans.Connection IsNot Nothing Then
                    Trans.Rollback()
                End If
            Catch exRollback As SqlClient.SqlException
                If Trans.Connection IsNot Nothing Then
                    MsgBox("An exception of type " + exRollback.GetType().ToString() +
                                  " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            MsgBox("Data Not Updated " + Chr(13) + "An exception of type " + ex.GetType().ToString() +
                           " was encountered while Updating the data.")
            ' On failure the form keeps its entries, as in InsertData.
            Exit Sub

        Finally
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try

        newdata()
        fillgrid()
        gridtxtfgino.gridvis()
    End Sub
    ''' <summary>
    ''' Acts only in EDIT MODE; removes every MstFGIL line of the loaded code but leaves the item
    ''' itself in MstItm.
    ''' </summary>
    Sub DeleteData()
        If lblmode.Text.ToUpper = "EDIT MODE" Then
            Dim i As Integer
            Dim rowaffected As Integer
            Try
                If ConCommit.State = ConnectionState.Closed Then
                    ConCommit.Open()
                End If
                Trans = ConCommit.BeginTransaction
                CmdCommit.Transaction = Trans
                If MsgBox("Are You Sure Want To Delete Record", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                    sql = "delete from MstFGIL where FGICode=@FGICode"
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@FGICode", txtcode.Text)
                    ' rowaffected stays 0 when the user declines or the code has no lines.
                    rowaffected = CmdCommit.ExecuteNonQuery()
                End If
                Trans.Commit()
                MsgBox("Data is Successful Deleted !!!", MsgBoxStyle.OkOnly, MsgTitle)
            Catch ex As Exception
                Try
                    If Trans.Connection IsNot Nothing Then
                        Trans.Rollback()
                    End If
                Catch exRollback As SqlClient.SqlException
                    If Trans.Connection IsNot Nothing Then
                        MsgBox("An exception of type " + exRollback.GetType().ToString() +
                                      " was encountered while attempting to roll back the transaction.")
                    End If
                End Try
                MsgBox("Data Not Deleted " + Chr(13) + "An exception of type " + ex.GetType().ToString() +
                               " was encountered while Deleting the data.")
                Exit Sub

            Finally
                CmdCommit.Dispose()
                ConCommit.Close()
                Trans.Dispose()
            End Try
            ' The form is reset only when lines were actually deleted.
            If rowaffected <> 0 Then
                newdata()
                fillgrid()
                gridtxtfgino.gridvis()
            End If
        End If

    End Sub
    ''' <summary>
    ''' This handler and the two below pass the drawing of the form and its panels to shared helpers
    ''' on each Paint event.
    ''' </summary>
    Private Sub Frm114_FinishedGoodsItemMaster_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub PanBtn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub
    ''' <summary>
    ''' Focus set during Load does not take because the form is not yet visible; Shown is the first
    ''' point where the name picker can receive it.
    ''' </summary>
    Private Sub Frm114_FinishedGoodsItemMaster_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        gridtxtfginame.TextBox1.Focus()
    End Sub


    ''' <summary>
    ''' Mirrors every change in the number picker into the current cell, which is the value
    ''' AtxtsetitemNo_TKeyPress's repeat check reads.
    ''' </summary>
    Private Sub AtxtsetitemNo_TTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AtxtsetitemNo.TTextChanged
        MSF.Text = AtxtsetitemNo.TextBox1.Text
    End Sub


End Class
End Namespace
