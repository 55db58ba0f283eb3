' Records finished-goods manufacture entries: a finished item and a quantity are entered, and the
' item's bill of components is loaded into an editable grid with each component quantity scaled.
' Saving writes a TrnMIN header, one TrnMINL line for the finished item and one TrnFGML row per
' component, all tagged with Data 'FGM'. Edits and deletes never remove the header or line; they
' set IsEditDel to 'E' or 'D', and an edit inserts a fresh entry that links back through CdOldEnt.
' A search panel lists current ('C') entries, and picking one loads it through buildData and sets
' oldcode, which later saves and deletes act on.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Public Class Frm_FinishGoodsManufactureEntry
    ''' <summary>
    ''' Shared command field; btnfind1_Click builds its search query here and findrecords then
    ''' executes it, so the two must run in that order.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim cmd1 As SqlCommand
    ''' <summary>
    ''' EntNo of the entry loaded from the search grid; updateproc and DeleteData mark rows with
    ''' this number, so it must be set by a search pick before either runs.
    ''' </summary>
    Dim oldcode As String
    Dim ser As String
    ''' <summary>
    ''' Rights flags filled by Get_Right in UserRights; the button handlers read them again to
    ''' enable or disable save and delete.
    ''' </summary>
    Dim URights As URR
    Private Sub Frm_FinishGoodsManufactureEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The connection must be prepared before codegenerate runs its query, and ServerDate must
        ' run before ServerDateTime is shown in the date box.
        condb()
        CenterForm(Me)
        codegenerate()
        ServerDate()

        ' The search panel starts hidden and btnsearch1_Click shows it over the entry panel.
        Panel2.Visible = False
        Grid_Disp()
        filldefaultseries()
        mtbfgmdate.Text = ServerDateTime
        txtset.Visible = False
        ' Defaults the status combo to its first item; this text is saved as TransNm.
        CmbInProcessComplete.Text = CmbInProcessComplete.Items.Item(0).ToString()
        gridtxtseries.DbQuery = "select Distinct series from TrnFGM Where TrnFGM.Branchno='" & branchno.ToString() & "' order by series"
        gridtxtseries.fieldnm = "Series"
        gridtxtseries.TabNm = "TrnFGM"
        ' The LIKE pattern holds the box text as it is when this line runs, so the stored query
        ' keeps whatever the box held at load time.
        gridtxtfgino.DbQuery = "SELECT DISTINCT MstItm.ItemNo FROM MstFGIL INNER JOIN MstItm ON MstFGIL.FGICode = MstItm.CdItem WHERE MstItm.Data = 'ITM' AND MstItm.ItCate = 'FINISH GOODS' AND MstItm.ItemNo LIKE '" & gridtxtfgino.TextBox1.Text & "%'"
        gridtxtfgino.fieldnm = "ItemNo"
        gridtxtfgino.TabNm = "MstFGIL"
        gridtxtfginame.DbQuery = "SELECT DISTINCT MstItm.ItemNmE FROM MstFGIL INNER JOIN MstItm ON MstFGIL.FGICode = MstItm.CdItem WHERE MstItm.Data = 'ITM' AND MstItm.ItCate = 'FINISH GOODS' AND MstItm.ItemNmE LIKE '" & gridtxtfginame.TextBox1.Text & "%'"
        gridtxtfginame.fieldnm = "ItemNmE"
        gridtxtfginame.TabNm = "MstFGIL"
        ' Search lookup shows numbers as Series-Number, the same shape btnfind1_Click later splits
        ' on the dash.
        Gridtxtsrchfgmno.DbQuery = "select TrnFGM.Series+ '-' + LTRIM(STR(TrnFGM.FGMNo)) AS FGMNo from TrnFGM where IsEditDel='C' AND Branchno='" & branchno.ToString() & "'AND FGMNo like '" & Gridtxtsrchfgmno.TextBox1.Text & "%' order by FGMNo"
        Gridtxtsrchfgmno.fieldnm = "FGMNo"
        Gridtxtsrchfgmno.TabNm = "TrnFGM"
        UserRights()
    End Sub

    ''' <summary>
    ''' Builds a letter string of the user's rights for this menu entry and enables the buttons to
    ''' match; with only Add and Edit granted the label reads "AE", delete and print are off, and
    ''' save stays on.
    ''' </summary>
    Public Sub UserRights()
        Get_Right(UserCode, MDIParent1.FinishGoodsManufactureToolStripMenuItem9.Tag, branch, 1, URights)
        Dim stRights As String = ""
        If URights.Add = 1 Then stRights = stRights & "A"
        If URights.Edit = 1 Then stRights = stRights & "E"
        If URights.Del = 1 Then stRights = stRights & "D"
        If URights.Fshow = 1 Then stRights = stRights & "F"
        If URights.VEIW = 1 Then stRights = stRights & "V"
        If URights.Printing = 1 Then stRights = stRights & "P"
        LblRight.Text = stRights
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        ' Save needs either right, because the one button handles both insert and update.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' frmset runs after InitializeComponent, so the controls it works on already exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    'Code Is Generated Here...
    Public Sub codegenerate()
        Try
            ' For integer EntNo the division truncates, so 3000041/1000000 gives 3 and the filter
            ' keeps only this branch's block of numbers.
            cmd = New SqlCommand("select top 1 EntNo from TrnMIN where EntNo/1000000='" & branch & "' order by EntNo desc ", cn)
            cn.Close()
            cn.Open()
            ' With no rows ExecuteScalar returns Nothing, which compares equal to "" and falls
            ' into the first-number branch.
            Dim cd As String = cmd.ExecuteScalar
            If cd = "" Then
                txtcode.Text = branch & "000001"
            Else
                txtcode.Text = Convert.ToInt32(cd) + 1
            End If
            cn.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, MsgTitle)
        End Try
        cn.Close()
    End Sub

    'Development Series & No is Filled Here...
    Private Sub filldefaultseries()
        Dim voucherno As Integer = 0
        cmd = New SqlCommand("select Provalt from MstProperty where Proform='SERIES' AND ProNm='FGM_SERIES'", cn)
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            ' A blank or null property leaves the series empty, and the number query below then
            ' searches for an empty series.
            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                gridtxtseries.TextBox1.Text = dr.GetString(0)
            Else
                gridtxtseries.TextBox1.Text = ""
            End If
        End If
        cn.Close()

        ' Only current ('C') rows count, so numbers held by edited or deleted entries are not
        ' considered when the next one is picked.
        sql = "select Max(CdMINNo) from TrnMIN where Series = @Series and IsEditDel='C' And TrnMIN.BranchNo='" & branchno.ToString() & "'"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        ' MAX always returns one row; it is null when the series has no entries, which yields
        ' number 1, while a max of 7 yields 8.
        If dr.Read Then
            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                voucherno = dr.GetInt64(0)
                voucherno = voucherno + 1
                txtfgmno.Text = voucherno
            Else
                txtfgmno.Text = 1
            End If
        End If
        cn.Close()
    End Sub

    ''' <summary>
    ''' Zero width hides column 6, which holds the component CdItem that saving reads, and column 7.
    ''' </summary>
    Private Sub Grid_Disp()
        MSF.ColWidth(6) = 0
        MSF.ColWidth(7) = 0
    End Sub

    ''' <summary>
    ''' Places the floating text box exactly over the current grid cell so it acts as an in-cell
    ''' editor; the grid reports cell geometry in twips, and dividing by 15 turns it into pixels at
    ''' the standard 96 DPI.
    ''' </summary>
    Private Sub SetTextBox()
        txtset.Left = MSF.Left + MSF.CellLeft / 15
        txtset.Top = MSF.Top + MSF.CellTop / 15
        txtset.Height = MSF.CellHeight / 15
        txtset.Width = MSF.CellWidth / 15
        txtset.Visible = True
        txtset.Text = MSF.Text
        ' Home then Shift+End selects the copied text, so typing replaces the old cell value.
        SendKeys.Send("{Home}+{End}")
        txtset.Focus()
    End Sub

    Private Sub gridtxtseries_TKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles gridtxtseries.TKeyPress
        ' Key code 13 is Enter; the Enter handlers chain focus through the header fields in
        ' data-entry order.
        If Asc(e.KeyChar) = 13 Then
            txtfgmno.Focus()
        End If
    End Sub

    Private Sub txtfgmno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtfgmno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            mtbfgmdate.Focus()
        End If
    End Sub

    Private Sub mtbfgmdate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbfgmdate.KeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtfgino.TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter on the item number looks up the matching finished-good name; an empty number sends the
    ''' user to the name box to search from the other side.
    ''' </summary>
    Private Sub gridtxtfgino_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtfgino.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            If gridtxtfgino.TextBox1.Text = "" Then
                gridtxtfginame.TextBox1.Focus()
            Else
                ' The join with MstFGIL means only items that have a component list are matched.
                sql = "SELECT DISTINCT MstItm_1.ItemNmE FROM MstItm MstItm_1 INNER JOIN MstFGIL ON MstItm_1.CdItem = MstFGIL.FGICode WHERE MstItm_1.ItemNo = @ItemNo"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNo", gridtxtfgino.TextBox1.Text)
                dr = cmd.ExecuteReader()
                ' If nothing matches, the name box keeps its old text and focus still moves on to
                ' the quantity.
                If dr.Read Then
                    gridtxtfginame.TextBox1.Text = dr.GetString(0)
                End If
                cn.Close()
                txtqty.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reverse of the item-number lookup: an entered name fills in its item number and refreshes
    ''' that box's dropdown.
    ''' </summary>
    Private Sub gridtxtfginame_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtfginame.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            If gridtxtfginame.TextBox1.Text = "" Then
                MsgBox("Please Enter The Finish Goods Item !!", MsgBoxStyle.Information, MsgTitle)
                gridtxtfginame.TextBox1.Focus()
            Else
                sql = "SELECT DISTINCT MstItm_1.ItemNo FROM MstItm MstItm_1 INNER JOIN MstFGIL ON MstItm_1.CdItem = MstFGIL.FGICode WHERE MstItm_1.ItemNmE = @ItemNmE"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNmE", gridtxtfginame.TextBox1.Text)
                dr = cmd.ExecuteReader()
                If dr.Read Then
                    gridtxtfgino.TextBox1.Text = dr.GetString(0)
                    gridtxtfgino.gridvis()
                End If
                cn.Close()
                txtqty.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter on the quantity rebuilds the component grid for the chosen finished good, multiplying
    ''' each stored per-unit quantity by the entered quantity, then opens the editor on the first
    ''' component's quantity cell.
    ''' </summary>
    Private Sub txtqty_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtqty.KeyPress
        If Asc(e.KeyChar) = 13 Then
            Dim qty As Double
            If txtqty.Text = "" Then
                MsgBox("Please Enter The Qty !!", MsgBoxStyle.Information, MsgTitle)
                txtqty.Focus()
            Else
                ' Cutting to one row and back to two clears every old data row and leaves one
                ' empty row for filling.
                MSF.Rows = 1
                MSF.Rows = 2

                ' The item is joined twice: MstItm_1 is the finished good picked by number, while
                ' MstItm supplies each component's number, name and purchase unit.
                sql = "SELECT DISTINCT MstItm.ItemNo, MstItm.ItemNmE, MstGen.Name AS PurUnit, MstFGIL.PlusMinus, MstFGIL.Qty, MstFGIL.CdItem " & _
                      " FROM MstGen INNER JOIN MstItm ON MstGen.MstID = MstItm.PurchaseUnit INNER JOIN MstFGIL ON MstItm.CdItem = MstFGIL.CdItem INNER JOIN " & _
                      "MstItm MstItm_1 ON MstFGIL.FGICode = MstItm_1.CdItem WHERE MstGen.MstName = 'UNIT' AND MstItm_1.ItemNo = @ItemNo"

                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNo", gridtxtfgino.TextBox1.Text)
                dr = cmd.ExecuteReader()
                ' Grid columns: 0 serial, 1 item number, 2 name, 3 unit, 4 PlusMinus, 5 scaled
                ' quantity, 6 component CdItem.
                While dr.Read
                    MSF.TextMatrix(MSF.Row, 0) = MSF.Row
                    If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                        MSF.TextMatrix(MSF.Row, 1) = dr.GetString(0)
                    End If
                    If Not Convert.ToString(dr.GetValue(1)) = " " And Not IsDBNull(dr.GetValue(1)) Then
                        MSF.TextMatrix(MSF.Row, 2) = dr.GetString(1)
                    End If
                    If Not Convert.ToString(dr.GetValue(2)) = " " And Not IsDBNull(dr.GetValue(2)) Then
                        MSF.TextMatrix(MSF.Row, 3) = dr.GetString(2)
                    End If
                    If Not Convert.ToString(dr.GetValue(3)) = " " And Not IsDBNull(dr.GetValue(3)) Then
                        MSF.TextMatrix(MSF.Row, 4) = dr.GetString(3)
                    End If
                    If Not Convert.ToString(dr.GetValue(4)) = " " And Not IsDBNull(dr.GetValue(4)) Then
                        ' Example: a stored 2.5 per unit with 4 entered gives 10, written as
                        ' "10.00"; Val reads only the leading number, so non-numeric text counts
                        ' as 0.
                        qty = dr.GetDouble(4) * Val(txtqty.Text)
                        MSF.TextMatrix(MSF.Row, 5) = VB6.Format(qty.ToString, "0.00")
                    End If
                    If Not Convert.ToString(dr.GetValue(5)) = " " And Not IsDBNull(dr.GetValue(5)) Then
                        MSF.TextMatrix(MSF.Row, 6) = dr.GetInt64(5)
                    End If
                    ' Each record adds a row ahead of time, leaving one blank row at the end.
                    MSF.Rows = MSF.Rows + 1
                    MSF.Row = MSF.Row + 1
                End While
                cn.Close()
                ' Drops that trailing blank row; when no components were found the grid keeps its
                ' single empty row.
                If MSF.Rows > 2 Then MSF.Rows = MSF.Rows - 1
                MSF.Row = 1
                MSF.Col = 5
                SetTextBox()
            End If
        End If
    End Sub

    Private Sub CmbInProcessComplete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbInProcessComplete.KeyPress
        If Asc(e.KeyChar) = 13 Then
            btnsave1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Only the quantity column (5) is editable; clicks elsewhere do not open the editor.
    ''' </summary>
    Private Sub MSF_ClickEvent(ByVal sender As Object, ByVal e As EventArgs) Handles MSF.ClickEvent
        If MSF.Col = 5 Then
            SetTextBox()
        End If
    End Sub

    Private Sub MSF_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent
        If e.keyAscii = 13 Then
            If MSF.Col = 5 Then
                SetTextBox()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter writes the editor text into the cell and moves down the quantity column; on the last
    ''' row focus goes to the status combo instead.
    ''' </summary>
    Private Sub txtset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtset.KeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF.Text = txtset.Text
            If MSF.Col = 5 Then
                If MSF.Row = MSF.Rows - 1 Then
                    CmbInProcessComplete.Focus()
                    Exit Sub
                Else
                    MSF.Row = MSF.Row + 1
                    MSF.Col = 5
                End If
            End If
            If MSF.Col = 5 Then
                SetTextBox()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hiding on leave makes sure the editor never stays over a cell that has lost focus.
    ''' </summary>
    Private Sub txtset_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset.Leave
        txtset.Visible = False
    End Sub

    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        NewData()
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub

    ''' <summary>
    ''' Checks that a date exists and that its month is not closed, re-applies the save button's
    ''' rights for the current mode, then hands off to validation.
    ''' </summary>
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' A blank masked date box still holds its literal slashes, which trim to "/  /".
        If mtbfgmdate.Text.Trim = "/  /" Then
            MsgBox("Please Enter The Finish Goods Manufacture Date !!", MsgBoxStyle.OkOnly, MsgTitle)
            mtbfgmdate.Focus()
        ElseIf ChkMonthEnd("F.G.Manufacture Entry", mtbfgmdate.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
        Else
            If lblmode.Text.ToUpper = "INSERT MODE" Then
                btnsave1.Enabled = IIf(URights.Add = 0, False, True)
            Else
                btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
            End If
            InsertData()
        End If
    End Sub

    ''' <summary>
    ''' The closed-month check uses the date shown on screen, which for a loaded entry is its stored
    ''' date.
    ''' </summary>
    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        If ChkMonthEnd("F.G.Manufacture Entry", mtbfgmdate.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
        Else
            DeleteData()
        End If
    End Sub

    ''' <summary>
    ''' Shows the search panel over the form with an empty result grid and the date range preset;
    ''' save and delete are set by Edit and Delete rights because a loaded entry can only be updated
    ''' or deleted.
    ''' </summary>
    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        Panel2.Visible = True
        lbltitle.Visible = False
        lblmode.Visible = False
        lblsearch.Visible = True
        MSFSrch.Rows = 1
        MSFSrch.Rows = 2
        Panel2.Top = -1
        Panel2.Left = -1
        SetFromToDate()

        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click

    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resets the form to a new entry: fresh EntNo and series number, the server date, cleared item
    ''' fields and one empty grid row; buildData also calls it before loading a record.
    ''' </summary>
    Public Sub NewData()
        lblmode.Text = "INSERT MODE"
        codegenerate()
        filldefaultseries()
        mtbfgmdate.Text = ServerDateTime
        gridtxtfgino.TextBox1.Text = ""
        gridtxtfgino.gridvis()
        gridtxtfginame.TextBox1.Text = ""
        gridtxtfginame.gridvis()
        txtqty.Text = ""
        MSF.Rows = 1
        MSF.Rows = 2
    End Sub

    ''' <summary>
    ''' Checks the required header fields in order, stopping at the first empty one, then asks for
    ''' confirmation and calls insert or update according to the mode label.
    ''' </summary>
    Public Sub InsertData()
        If txtfgmno.Text = "" Then
            MsgBox("Please Enter The Finish Goods Manufacture No !!", MsgBoxStyle.OkOnly, MsgTitle)
            txtfgmno.Focus()
        ElseIf mtbfgmdate.Text = "" Then
            MsgBox("Please Enter The Finish Goods Manufacture Date !!", MsgBoxStyle.OkOnly, MsgTitle)
            mtbfgmdate.Focus()
        ElseIf gridtxtfgino.TextBox1.Text = "" Then
            MsgBox("Please Enter The Finish Goods Item No !!", MsgBoxStyle.OkOnly, MsgTitle)
            gridtxtfgino.TextBox1.Focus()
        ElseIf gridtxtfginame.TextBox1.Text = "" Then
            MsgBox("Please Enter The Finish Goods Item Name !!", MsgBoxStyle.OkOnly, MsgTitle)
            gridtxtfginame.TextBox1.Focus()
        ElseIf txtqty.Text = "" Then
            MsgBox("Please Enter The Qty !!", MsgBoxStyle.OkOnly, MsgTitle)
            txtqty.Focus()
        Else
            If lblmode.Text = "INSERT MODE" Then
                If MsgBox("Are U Sure Want To Insert", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    insertproc()
                Else
                    Exit Sub
                End If
            Else
                If MsgBox("Are U Sure Want To Update", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    updateproc()
                Else
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves a new entry as a header, one finished-good line and one row per grid component, in
    ''' that order.
    ''' </summary>
    Public Sub insertproc()
        Dim CdItemPartym As Integer
        ' Every grid row must carry a component CdItem; an empty grid's blank row also fails here,
        ' so at least one component is required before any write.
        For k As Integer = 1 To MSF.Rows - 1
            If Val(MSF.TextMatrix(k, 6)) = 0 Then
                MsgBox("Item No is Not Match With DataBase, So Enter Correct Item No !!", MsgBoxStyle.OkOnly, MsgTitle)
                MSF.Row = k
                MSF.Col = 1
                SetTextBox()
                Exit Sub
            End If
        Next
        ' Formats the entered date for the date parameter; a blank mask gives a value that trims
        ' to "/  /", and the header insert then stores NULL.
        Dim dt As String = VB6.Format(mtbfgmdate.Text, "dd/MMM/yyyy")
        If Not gridtxtfgino.TextBox1.Text = "" Then
            sql = "select CdItem from MstItm where ItemNo = @ItemNo"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ItemNo", gridtxtfgino.TextBox1.Text)
            dr = cmd.ExecuteReader()
            ' If the item number has no match, CdItemPartym stays 0 and that value is written to
            ' TrnMINL.
            If dr.Read Then
                If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                    CdItemPartym = dr.GetInt64(0)
                End If
            End If
        End If

        ' Checks again that the proposed EntNo is still free and takes a new one if another save
        ' used it after the form proposed it.
        cmd = New SqlCommand("select EntNo from TrnMIN where EntNo='" & txtcode.Text & "'", cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()

        If dr.Read Then
            cn.Close()
            codegenerate()
        End If
        cn.Close()

        ' Header row: Data 'FGM' marks it as manufacture, since TrnMIN also holds other kinds of
        ' entries, and IsEditDel 'C' marks it as current.
        sql = "Insert into TrnMIN(ENTNO,Series,CdMINNo,MINDt,TransNm,CdUser,Host,IsEditDel,Branchno,Data) values('" & txtcode.Text & "',@Series,@CdMINNo," & IIf(dt.ToString.Trim.Equals("/  /"), "NULL", "@MINDt") & ",@TransNm,'" & UserCode.ToString() & "','" & host1.ToString() & "','" & "C" & "','" & branchno.ToString() & "','" & "FGM" & "')"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@CdMINNo", txtfgmno.Text)
        cmd.Parameters.AddWithValue("@MINDt", dt.ToString())
        cmd.Parameters.AddWithValue("@TransNm", CmbInProcessComplete.Text)
        cn.Close()
        cn.Open()
        Dim cmd_rows As Int32 = cmd.ExecuteNonQuery()
        cn.Close()

        'For TrnMINL Entry...
        sql = "Insert into TrnMINL(ENTNO,CdItem,RecdQty,Approvedqty,UnitQty,AppUnitqty,IsEditDel,Data) values('" & txtcode.Text & "','" & CdItemPartym.ToString() & "',@Qty,@Qty,@Qty,@Qty,'" & "C" & "','" & "FGM" & "')"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Qty", txtqty.Text)
        cn.Close()
        cn.Open()
        cmd_rows = cmd.ExecuteNonQuery()
        cn.Close()

        Dim i As Integer
        Dim row As Integer
        ' One TrnFGML row per component keeps the scaled quantity from column 5 and the sign from
        ' column 4; a zero CdItem stops the loop, and rows written before it stay saved.
        For i = 1 To MSF.Rows - 1
            row = Val(MSF.TextMatrix(i, 6))
            If Not row = 0 Then
                sql = "insert into TrnFGML(EntNo,CdItem,PlusMinus,Qty,Data) values('" & txtcode.Text & "',@CdItem,@PlusMinus,@Qty,'FGM')  "
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@CdItem", MSF.TextMatrix(i, 6))
                cmd.Parameters.AddWithValue("@PlusMinus", MSF.TextMatrix(i, 4))
                cmd.Parameters.AddWithValue("@Qty", MSF.TextMatrix(i, 5))
                cn.Close()
                cn.Open()
                cmd_rows = cmd.ExecuteNonQuery()
                cn.Close()
            Else
                MsgBox("Item No is Not Match With DataBase, So Enter Correct Item No !!", MsgBoxStyle.OkOnly, MsgTitle)
                MSF.Row = i
                MSF.Col = 1
                SetTextBox()
                Exit Sub
            End If
        Next

        ' The result message reflects only the last insert, which is the final component row.
        If Not cmd_rows = 0 Then
            MsgBox("Record Is Successfully Inserted !!", MsgBoxStyle.OkOnly, MsgTitle)
            NewData()
        Else
            MsgBox("Record Is Not Inserted !!", MsgBoxStyle.OkOnly, MsgTitle)
        End If
    End Sub

    ''' <summary>
    ''' Versions the loaded entry rather than overwriting it: the old header and line are marked 'E'
    ''' with audit user, time and host, then a new entry with a new EntNo is inserted with CdOldEnt
    ''' pointing at oldcode.
    ''' </summary>
    Public Sub updateproc()
        Dim CdItemPartym As Integer
        Dim dt As String = VB6.Format(mtbfgmdate.Text, "dd/MMM/yyyy")
        If Not gridtxtfgino.TextBox1.Text = "" Then
            sql = "select CdItem from MstItm where ItemNo = @ItemNo"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ItemNo", gridtxtfgino.TextBox1.Text)
            dr = cmd.ExecuteReader()
            If dr.Read Then
                If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                    CdItemPartym = dr.GetInt64(0)
                End If
            End If
        End If

        ' Marking runs first; if no header matched oldcode the method stops before anything new is
        ' inserted.
        sql = "Update TrnMIN set IsEditDel='E' ,DelCdUser='" & UserCode.ToString() & "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' where EntNo=@OldCode"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@OldCode", oldcode)
        cn.Close()
        cn.Open()
        Dim cmd_rows As Int32 = cmd.ExecuteNonQuery()
        cn.Close()

        If cmd_rows > 0 Then
        Else
            MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
            Exit Sub
        End If

        sql = "Update TrnMINL set IsEditDel='E' ,DelCdUser='" & UserCode.ToString() & "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' where EntNo=@OldCode"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@OldCode", oldcode)
        cn.Close()
        cn.Open()
        cmd_rows = cmd.ExecuteNonQuery()
        cn.Close()

        ' A header with no matching TrnMINL line also stops here, after the header has already
        ' been marked 'E'.
        If cmd_rows > 0 Then
        Else
            MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
            Exit Sub
        End If

        ' A new EntNo is taken, so the edited entry gets a different number from the one it
        ' replaces, while the series and manufacture number stay as shown.
        codegenerate()

        cmd = New SqlCommand("select EntNo from TrnMIN where EntNo='" & txtcode.Text & "'", cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()

        If dr.Read Then
            cn.Close()
            codegenerate()
        End If
        cn.Close()

        sql = "Insert into TrnMIN(ENTNO,Series,CdMINNo,MINDt,TransNm,CdUser,Host,IsEditDel,CdOldEnt,Branchno,Data) values('" & txtcode.Text & "',@Series,@CdMINNo," & IIf(dt.ToString.Trim.Equals("/  /"), "NULL", "@MINDt") & ",@TransNm,'" & UserCode.ToString() & "','" & host1.ToString() & "','" & "C" & "',@OldCode,'" & branchno.ToString() & "','" & "FGM" & "')"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@CdMINNo", txtfgmno.Text)
        cmd.Parameters.AddWithValue("@MINDt", dt.ToString())
        cmd.Parameters.AddWithValue("@TransNm", CmbInProcessComplete.Text)
        cmd.Parameters.AddWithValue("@OldCode", oldcode.ToString())
        cmd_rows = cmd.ExecuteNonQuery()
        cn.Close()

        'For TrnMINL Entry...
        sql = "Insert into TrnMINL(ENTNO,CdItem,RecdQty,Approvedqty,UnitQty,AppUnitqty,IsEditDel,CdOldEnt,Data) values('" & txtcode.Text & "','" & CdItemPartym.ToString & "',@Qty,@Qty,@Qty,@Qty,'" & "C" & "',@OldCode,'" & "FGM" & "')"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Qty", txtqty.Text)
        cmd.Parameters.AddWithValue("@OldCode", oldcode.ToString())
        cmd_rows = cmd.ExecuteNonQuery()
        cn.Close()

        'Delete From Trnfgml...
        sql = "Delete from TrnFGML Where EntNo='" & txtcode.Text & "' "
        cn1.Execute(sql)

        Dim i As Integer
        Dim row As Integer
        ' Unlike insertproc, rows without a CdItem are skipped here without a message.
        For i = 1 To MSF.Rows - 1
            row = Val(MSF.TextMatrix(i, 6))
            If Not row = 0 Then
                sql = "insert into TrnFGML(EntNo,CdItem,PlusMinus,Qty,data) values('" & txtcode.Text & "',@CdItem,@PlusMinus,@Qty,'FGM')  "
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@CdItem", MSF.TextMatrix(i, 6))
                cmd.Parameters.AddWithValue("@PlusMinus", MSF.TextMatrix(i, 4))
                cmd.Parameters.AddWithValue("@Qty", MSF.TextMatrix(i, 5))
                cn.Close()
                cn.Open()
                cmd_rows = cmd.ExecuteNonQuery()
                cn.Close()
            Else
            End If
        Next

        ' The outcome again comes from the last command run; if every grid row was skipped, it is
        ' the TrnMINL insert.
        If cmd_rows > 0 Then
            MsgBox("Record Is Successfully Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
            NewData()
        Else
            MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
        End If
    End Sub

    ''' <summary>
    ''' Soft-deletes the loaded entry by marking its header and line 'D' with audit user, time and
    ''' host; it does nothing outside EDIT MODE, so a search pick must come first.
    ''' </summary>
    Private Sub DeleteData()
        If lblmode.Text = "EDIT MODE" Then
            If MsgBox("Are U Sure Want To Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                'IsEditDel = "D" if the Particular Controls Values Is Deleted...
                Dim cmd_rows As Int32
                ' The search and load queries require IsEditDel 'C', so a 'D' row no longer shows
                ' in them; its TrnFGML rows are left in place.
                sql = "Update TrnMIN set IsEditDel='D' ,DelCdUser='" & UserCode.ToString() & "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' where EntNo=@OldCode "
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@OldCode", oldcode)
                cn.Close()
                cn.Open()
                cmd_rows = cmd.ExecuteNonQuery()
                cn.Close()

                sql = "Update TrnMINL set IsEditDel='D' ,DelCdUser='" & UserCode.ToString() & "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' where EntNo=@OldCode "
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@OldCode", oldcode)
                cn.Close()
                cn.Open()
                cmd_rows = cmd.ExecuteNonQuery()
                cn.Close()

                ' Success is judged by the line update alone, the second of the two commands.
                If Not cmd_rows = 0 Then
                    MsgBox("Record Is Deleted Successfully!!", MsgBoxStyle.OkOnly, MsgTitle)
                    NewData()
                Else
                    MsgBox("Record Is Not Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                End If
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Paint handlers pass each container to the shared repaint helpers whenever it redraws.
    ''' </summary>
    Private Sub Frm_FinishGoodsManufactureEntry_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    Private Sub PanBtn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub

    Private Sub Panel9_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel9.Paint
        GropboxRePaint(Panel9)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel10_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel10.Paint
        GropboxRePaint(Panel10)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    ''' <summary>
    ''' The number filter is usable only while its box is checked; unchecking clears it, so
    ''' btnfind1_Click adds no number condition.
    ''' </summary>
    Private Sub chkfgmno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkfgmno.Click
        If chkfgmno.Checked = True Then
            Gridtxtsrchfgmno.Enabled = True
            Gridtxtsrchfgmno.Focus()
        Else
            Gridtxtsrchfgmno.TextBox1.Text = ""
            Gridtxtsrchfgmno.gridvis()
            Gridtxtsrchfgmno.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Turns the from/to date pickers on or off together; btnfind1_Click applies the date range
    ''' only while this box is checked.
    ''' </summary>
    Private Sub chkfgmdt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkfgmdt.Click
        If chkfgmdt.Checked = True Then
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

    Private Sub dtpfrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpfrom.KeyPress
        If Asc(e.KeyChar) = 13 Then
            dtpto.Focus()
        End If
    End Sub

    Private Sub dtpto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpto.KeyPress
        If Asc(e.KeyChar) = 13 Then
            btnfind1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Builds the search query for current manufacture entries of this branch with optional date
    ''' and number filters and a chosen sort, then fills the result grid through findrecords.
    ''' </summary>
    Private Sub btnfind1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind1.Click
        Dim frmdate As String = VB6.Format(dtpfrom.Value, "dd/mmm/yyyy")
        Dim todate As String = VB6.Format(dtpto.Value, "dd/mmm/yyyy")

        sql = "SELECT TrnMIN.Series + '-' + LTRIM(STR(TrnMIN.CdMINNo)) AS FGMNo, TrnMIN.MINDt, MstItm.ItemNo, MstItm.ItemNmE, TrnMINL.RecdQty, " & _
              "TrnMIN.EntNo FROM TrnMIN INNER JOIN TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem " & _
              "WHERE TrnMIN.Data = 'FGM' AND TrnMIN.IsEditDel = 'C' AND TrnMIN.Branchno=@Branchno"

        If chkfgmdt.Checked = True Then
            If dtpfrom.Text = "" And dtpto.Text = "" Then
                MsgBox("First Insert The From & To Date !!! ")
            Else
                ' The range is inserted as formatted text, so SQL Server must parse the
                ' dd/mmm/yyyy strings as dates.
                sql = sql & " And TrnMIN.MINDt BETWEEN '" & frmdate & "' AND '" & todate & "'"
            End If
        End If
        ' Splits a "Series-Number" search value: "A-12" filters series "A" and number 12, "X-Y-5"
        ' takes everything before the last dash as series "X-Y", and plain "12" filters the number
        ' only.
        Dim arr() As String = Gridtxtsrchfgmno.TextBox1.Text.Split("-")
        If Not Gridtxtsrchfgmno.TextBox1.Text = "" Then
            sql = sql & " And TrnMIN.CdMINNo = @FGMNo"
            If arr.Length > 1 Then sql = sql & " And TrnMIN.Series = @Series"
        End If
        sql = sql & " Order By "
        If rbfgmno.Checked = True Then
            sql = sql & "FGMNo"
        ElseIf rbfgmdt.Checked = True Then
            sql = sql & "MINDt"
        End If
        If rbdescending.Checked = True Then
            sql = sql & " Desc"
        End If

        ' The command goes into the shared cmd field, which findrecords executes.
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Branchno", branchno.ToString())
        If Not Gridtxtsrchfgmno.TextBox1.Text = "" Then
            cmd.Parameters.AddWithValue("@FGMNo", arr(arr.Length - 1))
            If arr.Length > 1 Then cmd.Parameters.AddWithValue("@Series", Gridtxtsrchfgmno.TextBox1.Text.Substring(0, Gridtxtsrchfgmno.TextBox1.Text.LastIndexOf("-")))
        End If
        findrecords()
    End Sub

    Private Sub btnclose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose1.Click
        Panel1.Visible = True
        Panel2.Visible = False
        lbltitle.Visible = True
        lblmode.Visible = True
        lblsearch.Visible = False
    End Sub

    ''' <summary>
    ''' Runs the query left in cmd and lists one result per row with a serial number; column 6 holds
    ''' the EntNo that the pick handlers pass to buildData.
    ''' </summary>
    Private Sub findrecords()
        Dim i, j As Integer

        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        MSFSrch.Rows = 1
        MSFSrch.Rows = 2
        i = 1
        j = 0
        While dr.Read
            ' The grid grows one row per record, so the last row stays blank and picking it does
            ' nothing because its EntNo cell is empty.
            MSFSrch.Rows = MSFSrch.Rows + 1
            j = 0
            MSFSrch.TextMatrix(i, j) = i

            j = j + 1
            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                MSFSrch.TextMatrix(i, j) = dr.GetString(0)
            End If
            j = j + 1
            If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                MSFSrch.TextMatrix(i, j) = VB6.Format(dr.GetDateTime(1).Date, "dd/mm/yyyy")
            End If
            j = j + 1
            If Not Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                MSFSrch.TextMatrix(i, j) = dr.GetString(2)
            End If
            j = j + 1
            If Not Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                MSFSrch.TextMatrix(i, j) = dr.GetString(3)
            End If
            j = j + 1
            If Not Convert.ToString(dr.GetValue(4)) = " " And Not dr.IsDBNull(4) Then
                MSFSrch.TextMatrix(i, j) = dr.GetDouble(4)
            End If
            j = j + 1
            If Not Convert.ToString(dr.GetValue(5)) = " " And Not dr.IsDBNull(5) Then
                MSFSrch.TextMatrix(i, j) = dr.GetInt64(5)
            End If
            i = i + 1
        End While
    End Sub

    ''' <summary>
    ''' Double-clicking a result sets oldcode and loads that entry for editing; the blank row is
    ''' ignored.
    ''' </summary>
    Private Sub MSFSrch_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSFSrch.DblClick
        oldcode = MSFSrch.TextMatrix(MSFSrch.Row, 6)
        If Not MSFSrch.TextMatrix(MSFSrch.Row, 6) = "" Then
            buildData(MSFSrch.TextMatrix(MSFSrch.Row, 6))
            gridtxtseries.TextBox1.Focus()
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Enter on a result works the same as a double-click.
    ''' </summary>
    Private Sub MSFSrch_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSFSrch.KeyPressEvent
        If e.keyAscii = 13 Then
            oldcode = MSFSrch.TextMatrix(MSFSrch.Row, 6)
            If Not MSFSrch.TextMatrix(MSFSrch.Row, 6) = "" Then
                buildData(MSFSrch.TextMatrix(MSFSrch.Row, 6))
                gridtxtseries.TextBox1.Focus()
            Else
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads an entry into the form in EDIT MODE: NewData clears first, then the header and
    ''' finished-good line fill the fields, and the component rows refill the grid.
    ''' </summary>
    Public Sub buildData(ByVal entno As String)
        NewData()
        Panel2.Visible = False
        lbltitle.Visible = True
        lblmode.Visible = True
        lblsearch.Visible = False
        lblmode.Text = "EDIT MODE"

        ' Both the header and the line must be current ('C') and of kind 'FGM', so marked or other
        ' entries give the not-found message.
        sql = "SELECT TrnMIN.EntNo, TrnMIN.Series, TrnMIN.CdMINNo, TrnMIN.MINDt, MstItm.ItemNo, MstItm.ItemNmE, " & _
              "TrnMINL.RecdQty, TrnMIN.TransNm FROM TrnMIN INNER JOIN TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem " & _
              "WHERE TrnMIN.Data = 'FGM' AND TrnMIN.IsEditDel = 'C' AND TrnMINL.IsEditDel = 'C' AND TrnMIN.EntNo = '" & entno.ToString() & "'"

        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader()

        If dr.Read Then
            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                ' Replaces the EntNo proposed by NewData with the stored one; updateproc later
                ' takes a new number anyway.
                txtcode.Text = dr.GetInt64(0)
            End If
            If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                gridtxtseries.TextBox1.Text = dr.GetString(1)
                ser = dr.GetString(1)
                gridtxtseries.gridvis()
            End If
            If Not Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                txtfgmno.Text = dr.GetInt64(2)
            End If
            If Not Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                mtbfgmdate.Text = VB6.Format(dr.GetDateTime(3).Date, "dd/mm/yyyy")
            End If
            If Not Convert.ToString(dr.GetValue(4)) = " " And Not dr.IsDBNull(4) Then
                gridtxtfgino.TextBox1.Text = dr.GetString(4)
                gridtxtfgino.gridvis()
            End If
            If Not Convert.ToString(dr.GetValue(5)) = " " And Not dr.IsDBNull(5) Then
                gridtxtfginame.TextBox1.Text = dr.GetString(5)
                gridtxtfginame.gridvis()
            End If
            If Not Convert.ToString(dr.GetValue(6)) = " " And Not dr.IsDBNull(6) Then
                txtqty.Text = dr.GetDouble(6)
            End If
            If Not Convert.ToString(dr.GetValue(7)) = " " And Not dr.IsDBNull(7) Then
                CmbInProcessComplete.Text = dr.GetString(7)
            End If
        Else
            MsgBox("Record Not Fetch !!", MsgBoxStyle.OkOnly, MsgTitle)
        End If
        cn.Close()

        MSF.Rows = 1
        MSF.Rows = 2

        ' Rebuilds the grid in the same column layout as the quantity handler, with the saved
        ' quantities instead of recalculated ones.
        sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, MstGen.Name, TrnFGML.PlusMinus, TrnFGML.Qty, MstItm.CdItem " & _
              "FROM TrnMIN INNER JOIN TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo INNER JOIN " & _
              "TrnFGML ON TrnMINL.EntNo = TrnFGML.EntNo INNER JOIN MstItm ON TrnFGML.CdItem = MstItm.CdItem INNER JOIN MstGen ON MstItm.PurchaseUnit = MstGen.MstID " & _
              "WHERE MstGen.MstName = 'UNIT' AND TrnMIN.IsEditDel = 'C' AND TrnMIN.EntNo = '" & entno.ToString() & "'"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader()
        While dr.Read
            Dim str As String
            Dim n As Integer

            MSF.TextMatrix(MSF.Row, 0) = MSF.Row

            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                str = dr.GetString(0)
                MSF.TextMatrix(MSF.Row, 1) = str.ToString()
            End If
            If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                str = dr.GetString(1)
                MSF.TextMatrix(MSF.Row, 2) = str.ToString()
            End If
            If Not Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                str = dr.GetString(2)
                MSF.TextMatrix(MSF.Row, 3) = str.ToString()
            End If
            If Not Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                str = dr.GetString(3)
                MSF.TextMatrix(MSF.Row, 4) = str.ToString()
            End If
            If Not Convert.ToString(dr.GetValue(4)) = " " And Not dr.IsDBNull(4) Then
                str = dr.GetDouble(4)
                MSF.TextMatrix(MSF.Row, 5) = str.ToString()
            End If
            If Not Convert.ToString(dr.GetValue(5)) = " " And Not dr.IsDBNull(5) Then
                n = dr.GetInt64(5)
                str = n.ToString()
                MSF.TextMatrix(MSF.Row, 6) = str.ToString()
            End If
            ' Like the quantity handler, this leaves a trailing blank row; it is not trimmed here,
            ' and saving skips it because its CdItem is empty.
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
        End While
        cn.Close()
    End Sub

    ''' <summary>
    ''' Presets the search date range: inside the account year it runs from the first of the month
    ''' built from sermon and seryear to the server date, otherwise it covers the whole account
    ''' year.
    ''' </summary>
    Public Sub SetFromToDate()
        Dim Servdt As String
        Servdt = VB6.Format(ServerDateTime, "dd/mm/yyyy")
        '----------Set From And To Date By Using AccountYear----------

        Dim arr() As String = accountye.Split(" ")
        Dim ret As Integer
        'month format Is dd/MMM/yyyy...
        'Convert Into Particular Date Format To Check compare Functionality...
        If (CDate(VB6.Format(ServerDateTime, "dd/mmm/yyyy")) < CDate(arr(0))) OrElse (CDate(VB6.Format(ServerDateTime, "dd/mmm/yyyy")) > CDate(arr(5))) Then
            ret = 0
        Else
            ret = 1
        End If
        ' ret is 1 when the server date lies within the account year and 0 when it falls outside.
        If ret Then
            dtpfrom.Text = "01/" + sermon + "/" + seryear
            dtpto.Text = Servdt
        Else
            dtpfrom.Text = arr(0)
            dtpto.Text = arr(5)
        End If
    End Sub
End Class
End Namespace
