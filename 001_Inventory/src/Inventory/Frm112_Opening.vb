' Keeps opening entries, which are TrnMINL rows with Data 'OPN', listing the current ones in the
' MSF grid and adding, editing or soft-deleting them. Item, location and quantity boxes are
' checked against the masters and recompute each other through the shared qty, rate and amt
' fields. Enter in an amount box copies the boxes into the grid's current row, and Insertproc and
' Updateproc read their values back from that row. Selecting a grid row runs builddata, which
' switches to EDIT MODE and records oldcode and row for Save and Delete. Each write runs in one
' ConCommit transaction with Stockcalculate, after which cleartextbox regenerates the entry number
' and the grid.
Imports System.Data.SqlClient

Namespace Inventory
Public Class Frm112_Opening
    ''' <summary>
    ''' cmd holds whichever query the running handler built last; each handler creates a fresh
    ''' SqlCommand for its own statement.
    ''' </summary>
    Dim cmd, cmd1 As SqlCommand
    ''' <summary>
    ''' Every handler reuses dr for its own reader and then calls cn.Close() when it is done with
    ''' the result.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Shared by the quantity, rate and amount handlers. A handler that skips an assignment leaves
    ''' the value another handler stored, and txtamt_KeyPress later formats that value.
    ''' </summary>
    Dim qty, rate, amt As Double
    ''' <summary>
    ''' Entry number taken from grid column 12 when a row is selected; btndelete1_Click soft-deletes
    ''' the TrnMINL row with this EntNo.
    ''' </summary>
    Dim oldcode As String
    ''' <summary>
    ''' The form-level k holds only the delete's row count, because fillmsf, search, Insertproc and
    ''' Updateproc declare their own k. row is the grid row chosen by a double-click or Enter on the
    ''' grid, and the delete and update checks read its columns 9 and 13 even if MSF.Row moves
    ''' later.
    ''' </summary>
    Dim entno, k, row As Integer
    ''' <summary>
    ''' Rights flags filled by Get_Right during Load. Add, Edit and Del are checked again by New,
    ''' Save and builddata, with 0 meaning not granted.
    ''' </summary>
    Dim URights As URR

    ''' <summary>
    ''' Load configures the three lookup controls, generates the first entry number and fills the
    ''' grid before reading the rights that enable Save and Delete.
    ''' </summary>
    Private Sub Frm112_Opening_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CenterForm(Me)
        ServerDate()

        ' Each lookup control is given a list query, the column name and the table it is built
        ' from; the TKeyPress handlers below check the typed text against the same tables.
        gridtxtitemno.DbQuery = "Select ItemNo FROM MstItm where Data = 'ITM' order by ItemNo"
        gridtxtitemno.fieldnm = "ItemNo"
        gridtxtitemno.TabNm = "MstItm"

        gridtxtname.DbQuery = "Select ItemNmE FROM MstItm where Data = 'ITM' order by ItemNmE"
        gridtxtname.fieldnm = "ItemNmE"
        gridtxtname.TabNm = "MstItm"

        ' Locations are MstGen rows with MstName LOCATION. The name picked here is turned back
        ' into an MstID by name in Insertproc and Updateproc.
        gridtxtloc.DbQuery = "select Name from MstGen where MstName='LOCATION' order by name"
        gridtxtloc.fieldnm = "Name"
        gridtxtloc.TabNm = "MstGen"

        ' The grid is filled after codegenerate. When fillmsf finishes, MSF.Row sits on the blank
        ' row after the last entry, and that is the row where a new entry is staged.
        codegenerate()
        fillmsf()


        '----------------------------display rights------------------
        Get_Right(UserCode, CLng(My.Forms.MDIParent1.ToolStripMenuItem5.Tag), branch, 1, URights)

        ' rr collects one letter per granted right in the order A, E, D, F, V, P; with only Add
        ' and Printing granted, LblRight shows AP.
        Dim rr As String
        rr = ""
        If URights.Add = 1 Then
            rr = rr & "A"
        End If
        If URights.Edit = 1 Then
            rr = rr & "E"
        End If
        If URights.Del = 1 Then
            rr = rr & "D"
        End If
        If URights.Fshow = 1 Then
            rr = rr & "F"
        End If
        If URights.VEIW = 1 Then
            rr = rr & "V"
        End If
        If URights.Printing = 1 Then
            rr = rr & "P"
        End If
        LblRight.Text = rr

        ' Delete needs the Del right; the grid selection handlers and builddata may disable it
        ' again for a row with an issued quantity.
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        ' Save stays usable when either Add or Edit is granted, because btnsave1_Click re-checks
        ' the right that matches the current mode.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If

        ' The unit labels and boxes are hidden, but the TextChanged handlers still fill the boxes,
        ' and btnsave1_Click still requires a non-zero unit quantity.
        lblPurunit.Visible = False
        lblunitqty.Visible = False
        lblunitrate.Visible = False
        lblunitAmt.Visible = False

        txtunitqty.Visible = False
        txtunitrate.Visible = False
        txtunitamt.Visible = False

    End Sub
    ''' <summary>
    ''' Sets txtcode to the next opening entry number for the current branch. A failure is caught
    ''' here, reported, and leaves txtcode empty.
    ''' </summary>
    Sub codegenerate()
        Try
            ' Entry numbers are negative with the branch in the millions place. For branch 5,
            ' -5000001/1000000*(-1) gives 5, so the filter keeps only that branch's numbers, and
            ' ascending order returns the most negative number first.
            cmd = New SqlCommand("select top 1 EntNo from TrnMINL where EntNo/1000000 * (-1) ='" & Convert.ToString(branch) & "' and Data='OPN' order by EntNo  ", cn)
            cn.Close()
            cn.Open()
            Dim bcod As String
            ' ExecuteScalar returns Nothing when no row matches, and Convert.ToString turns that
            ' into an empty string.
            bcod = Convert.ToString(cmd.ExecuteScalar)
            ' The branch has no opening entry yet, so numbering starts at minus the branch
            ' followed by 000001, e.g. -5000001 for branch 5.
            If bcod = "" Then
                txtcode.Text = "-" & Convert.ToString(branch) & "000001"
            Else
                ' Numbers grow more negative, so subtracting 1 from the lowest gives the next one:
                ' -5000007 becomes -5000008.
                txtcode.Text = Convert.ToString(Convert.ToInt32(bcod) - 1)
            End If

            cn.Close()
        Catch ex As Exception
            txtcode.Text = ""
            MsgBox("Entry No Not Generated " & vbCr & "An exception of type " & ex.GetType.ToString() &
            " was encountered while generating the entry no.")
        End Try

        ' Closes cn a second time so it is also shut after the Catch path, where the Close inside
        ' the Try was skipped.
        cn.Close()
    End Sub
    ''' <summary>
    ''' Runs frmset on the form right after the designer has built the controls, which is before
    ''' Load fires.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        frmset(Me)
    End Sub

    Private Sub Frm112_Opening_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
    Private Sub Panel6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub
    ''' <summary>
    ''' Appends every current opening entry (IsEditDel 'C') to the grid starting at MSF.Row and adds
    ''' one row per record. cleartextbox therefore resets MSF.Rows before calling it.
    ''' </summary>
    Private Sub fillmsf()
        Dim k As Integer
        k = 1

        ' Column map used across the form: 0 serial k, 1 ItemNo, 2 name, 3 location, 4 RecdQty, 5
        ' Rate, 6 UnitQty, 7 Urate, 8 Amount, 9 Issueunitqty, 10 IssRQty, 11 CdItem, 12 EntNo, 13
        ' RecdQty minus Purchissueqty, 15 unit.
        sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, MstGen.Name, TrnMINL.RecdQty," & _
        " TrnMINL.Rate, TrnMINL.Amount, TrnMINL.Issueunitqty, TrnMINL.IssRQty, MstItm.CdItem," & _
        " TrnMINL.Data,TrnMINL.EntNo, TrnMINL.UnitQty, TrnMINL.Urate, TrnMINL.RecdQty - TrnMINL.Purchissueqty AS IssPurUnitQty,MstItm.Unit" & _
        " FROM MstItm INNER JOIN TrnMINL ON MstItm.CdItem = TrnMINL.CdItem" & _
        " INNER JOIN MstGen ON TrnMINL.CdLocation = MstGen.MstID " & _
        " where MstGen.MstName = 'Location' AND TrnMINL.Data = 'OPN'and TrnMINL.IsEditDel='C' "

        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        ' A value is written only when it is neither DBNull nor a single space. A null leaves the
        ' cell as it was, which is blank after a grid reset.
        While dr.Read()
            MSF.set_TextMatrix(MSF.Row, 0, k.ToString())
            If Convert.ToString(dr.GetValue(0)) <> " " And Not (dr.IsDBNull(0)) Then
                MSF.set_TextMatrix(MSF.Row, 1, dr.GetString(0))
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And Not (dr.IsDBNull(1)) Then
                MSF.set_TextMatrix(MSF.Row, 2, dr.GetString(1))
            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And Not (dr.IsDBNull(2)) Then
                MSF.set_TextMatrix(MSF.Row, 3, dr.GetString(2))
            End If
            If Convert.ToString(dr.GetValue(3)) <> " " And Not (dr.IsDBNull(3)) Then
                ' GetDouble, GetInt64 and GetString require the column to hold exactly that type;
                ' a column stored as another type throws here rather than being converted.
                MSF.set_TextMatrix(MSF.Row, 4, dr.GetDouble(3))
            End If
            If Convert.ToString(dr.GetValue(4)) <> " " And Not (dr.IsDBNull(4)) Then
                MSF.set_TextMatrix(MSF.Row, 5, dr.GetDouble(4))
            End If
            If Convert.ToString(dr.GetValue(5)) <> " " And Not (dr.IsDBNull(5)) Then
                MSF.set_TextMatrix(MSF.Row, 8, dr.GetDouble(5))
            End If
            'show iss qty
            If Convert.ToString(dr.GetValue(6)) <> " " And Not (dr.IsDBNull(6)) Then
                MSF.set_TextMatrix(MSF.Row, 9, dr.GetDouble(6))
            End If
            If Convert.ToString(dr.GetValue(7)) <> " " And Not (dr.IsDBNull(7)) Then
                MSF.set_TextMatrix(MSF.Row, 10, dr.GetDouble(7))
            End If
            If Convert.ToString(dr.GetValue(8)) <> " " And Not (dr.IsDBNull(8)) Then
                MSF.set_TextMatrix(MSF.Row, 11, dr.GetInt64(8))
            End If
            'entno
            If Convert.ToString(dr.GetValue(10)) <> " " And Not (dr.IsDBNull(10)) Then
                MSF.set_TextMatrix(MSF.Row, 12, dr.GetInt64(10))
            End If
            If Convert.ToString(dr.GetValue(11)) <> " " And Not (dr.IsDBNull(11)) Then
                MSF.set_TextMatrix(MSF.Row, 6, dr.GetDouble(11))
            End If
            If Convert.ToString(dr.GetValue(12)) <> " " And Not (dr.IsDBNull(12)) Then
                MSF.set_TextMatrix(MSF.Row, 7, dr.GetDouble(12))
            End If
            If Convert.ToString(dr.GetValue(13)) <> " " And Not (dr.IsDBNull(13)) Then
                MSF.set_TextMatrix(MSF.Row, 13, dr.GetDouble(13))
            End If
            If Convert.ToString(dr.GetValue(14)) <> " " And Not (dr.IsDBNull(14)) Then
                MSF.set_TextMatrix(MSF.Row, 15, dr.GetString(14))
            End If

            ' Adding a row before advancing keeps MSF.Row valid and leaves the new last row blank
            ' for the next record or for a new entry.
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
            k = k + 1

        End While
    End Sub
    ''' <summary>
    ''' Enter on an empty item number passes focus to the name box, so the item can be picked by
    ''' name instead.
    ''' </summary>
    Private Sub gridtxtitemno_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtitemno.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            If gridtxtitemno.TextBox1.Text = "" Then
                gridtxtname.TextBox1.Focus()
            Else
                ' First confirms that the number exists. If it does not, focus stays here and none
                ' of the boxes are filled.
                sql = "select ItemNo from MstItm where ItemNo=@ItemNo"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNo", gridtxtitemno.TextBox1.Text)
                dr = cmd.ExecuteReader
                If dr.Read() Then
                Else
                    MsgBox("This Item No Not in The Database !!", MsgBoxStyle.OkOnly, MsgTitle)
                    gridtxtitemno.TextBox1.Focus()
                    cn.Close()

                    Exit Sub
                End If
                cn.Close()

                ' MstGen is joined twice: by LocNm for the item's default location, and as
                ' MstGen_1 by PurchaseUnit for the unit name. With inner joins, an item missing
                ' either link returns no row, so the boxes keep their old text while focus still
                ' moves on.
                sql = "SELECT MstItm.ItemNmE, MstItm.CdItem, MstGen.Name, MstItm.Unit, MstGen_1.Name AS purunit" & _
                      " FROM MstItm INNER JOIN MstGen ON MstItm.LocNm = MstGen.MstID" & _
                      " INNER JOIN MstGen MstGen_1 ON MstItm.PurchaseUnit = MstGen_1.MstID" & _
                      " WHERE MstItm.ItemNo = @ItemNo AND MstGen.MstName = 'Location' AND MstGen_1.MstName = 'UNIT'"

                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNo", gridtxtitemno.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read() Then
                    ' Fills the name, CdItem and default location, puts MstItm.Unit in lblPurunit
                    ' and the PurchaseUnit name in lblunit. txtpurqty_TextChanged later compares
                    ' these two labels.
                    gridtxtname.TextBox1.Text = dr.GetString(0)
                    gridtxtname.gridvis()

                    txtitemcode.Text = dr.GetInt64(1)

                    gridtxtloc.TextBox1.Text = dr.GetString(2)

                    lblPurunit.Text = dr.GetString(3)
                    lblunit.Text = dr.GetString(4)
                End If
                cn.Close()
                gridtxtloc.TextBox1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the item number handler but is keyed on the item name and fills the item number
    ''' instead. An empty name gets no special case and goes through the same existence check.
    ''' </summary>
    Private Sub gridtxtname_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtname.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            sql = "select ItemNmE from MstItm where ItemNmE=@ItemNmE"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ItemNmE", gridtxtname.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read() Then
            Else
                MsgBox("This Item Name Not in The Database !!", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtname.TextBox1.Focus()
                cn.Close()

                Exit Sub
            End If
            cn.Close()

            sql = "SELECT MstItm.ItemNo, MstItm.CdItem, MstGen.Name, MstItm.Unit, MstGen_1.Name AS purunit" & _
                  " FROM MstItm INNER JOIN MstGen ON MstItm.LocNm = MstGen.MstID" & _
                  " INNER JOIN MstGen MstGen_1 ON MstItm.PurchaseUnit = MstGen_1.MstID" & _
                  " WHERE MstItm.ItemNmE = @ItemNmE AND MstGen.MstName = 'Location' AND MstGen_1.MstName = 'UNIT'"

            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ItemNmE", gridtxtname.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read() Then
                gridtxtitemno.TextBox1.Text = dr.GetString(0)
                gridtxtitemno.gridvis()

                txtitemcode.Text = dr.GetInt64(1)

                gridtxtloc.TextBox1.Text = dr.GetString(2)

                lblPurunit.Text = dr.GetString(3)
                lblunit.Text = dr.GetString(4)
            End If
            cn.Close()
            gridtxtloc.TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Only checks that the typed name is a LOCATION in MstGen; the MstID is looked up by name
    ''' again at save time.
    ''' </summary>
    Private Sub gridtxtloc_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtloc.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            sql = "select Name from MstGen where MstName='LOCATION' and Name=@Name"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@Name", gridtxtloc.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read() Then
            Else
                MsgBox("This Location Not in The Database !!", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtloc.TextBox1.Focus()
                cn.Close()

                Exit Sub
            End If
            cn.Close()
            ' A valid location moves focus to the purchase quantity, continuing the Enter-driven
            ' order: item, location, qty, rate, amount, Save.
            txtpurqty.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Handles txtpurqty despite its name. Before the Enter check, the key is replaced by whatever
    ''' onlynumber returns for it.
    ''' </summary>
    Private Sub txtqty_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpurqty.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtpurqty))
        If Asc(e.KeyChar) = 13 Then
            If txtpurqty.Text = "" Then
                MsgBox("Please Enter The PurQty !", MsgBoxStyle.OkOnly, MsgTitle)
                txtpurqty.Focus()
                Exit Sub
            Else
                qty = CDbl(txtpurqty.Text)
            End If

            ' Only the first branch whose two boxes are both filled runs. Qty was just checked, so
            ' a filled rate gives the amount (10 x 2.5 = 25). With no rate but an amount, the
            ' third branch gives the rate (40 / 10 = 4). Writing txtpuramt also raises
            ' txtamt_TextChanged.
            If txtpurqty.Text <> "" And txtpurrate.Text <> "" Then
                amt = Val(txtpurqty.Text) * Val(txtpurrate.Text)
                txtpuramt.Text = (amt)

            ElseIf txtpurrate.Text <> "" And txtpuramt.Text <> "" Then
                qty = Val(txtpuramt.Text) / Val(txtpurrate.Text)
                txtpurqty.Text = (qty)

            ElseIf txtpuramt.Text <> "" And txtpurqty.Text <> "" Then
                rate = Val(txtpuramt.Text) / Val(txtpurqty.Text)
                txtpurrate.Text = (rate)

            End If
            txtpurrate.Focus()
        End If
    End Sub
    Private Sub txtrate_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpurrate.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtpurrate))
        If Asc(e.KeyChar) = 13 Then
            ' An empty rate becomes 0, so the multiplication below gives an amount of 0 for any
            ' quantity.
            If txtpurrate.Text = "" Then
                txtpurrate.Text = 0
            Else
                rate = CDbl(txtpurrate.Text)
            End If

            ' Same cascade as the quantity handler. Now that the rate is filled, a quantity gives
            ' the amount; without one, an amount gives the quantity as amount / rate.
            If txtpurqty.Text <> "" And txtpurrate.Text <> "" Then
                amt = Val(txtpurqty.Text) * Val(txtpurrate.Text)
                txtpuramt.Text = (amt)

            ElseIf txtpurrate.Text <> "" And txtpuramt.Text <> "" Then
                qty = Val(txtpuramt.Text) / Val(txtpurrate.Text)
                txtpurqty.Text = (qty)

            ElseIf txtpuramt.Text <> "" And txtpurqty.Text <> "" Then
                rate = Val(txtpuramt.Text) / Val(txtpurqty.Text)
                txtpurrate.Text = (rate)
            End If
            txtpuramt.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter here stages the entry: the three boxes are rounded for display, then copied with the
    ''' item, name, location and CdItem into grid row MSF.Row, which Insertproc and Updateproc read
    ''' back.
    ''' </summary>
    Private Sub txtamt_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpuramt.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtpuramt))
        If Asc(e.KeyChar) = 13 Then
            ' qty and amt are read before formatting. rate is recomputed only when both boxes are
            ' filled; otherwise it keeps the shared value set earlier.
            qty = NullNum(Val(txtpurqty.Text))
            amt = NullNum(Val((txtpuramt.Text)))

            If txtpuramt.Text <> "" And txtpurqty.Text <> "" Then
                rate = NullNum(Val(txtpuramt.Text)) / NullNum(Val(txtpurqty.Text))
                txtpurrate.Text = (rate)
            End If
            ' Worked example: qty 10 and amount 45 give rate 4.5, shown as 10.00, 4.50 and 45.00,
            ' and the unit amount gets the same 45.00.
            txtpurqty.Text = Format(qty, "0.00")
            txtpurrate.Text = Format(rate, "0.00")
            txtpuramt.Text = Format(amt, "0.00")
            txtunitamt.Text = Format(amt, "0.00")

            MSF.set_TextMatrix(MSF.Row, 1, gridtxtitemno.TextBox1.Text)
            MSF.set_TextMatrix(MSF.Row, 2, gridtxtname.TextBox1.Text)
            MSF.set_TextMatrix(MSF.Row, 3, gridtxtloc.TextBox1.Text)
            MSF.set_TextMatrix(MSF.Row, 4, txtpurqty.Text)
            MSF.set_TextMatrix(MSF.Row, 5, txtpurrate.Text)
            MSF.set_TextMatrix(MSF.Row, 8, txtpuramt.Text)

            ' The issued columns are zeroed only for a new entry. An edited row keeps the issue
            ' figures loaded from TrnMINL, and Updateproc saves them back.
            If lblmode.Text = "INSERT MODE" Then
                MSF.set_TextMatrix(MSF.Row, 9, "0")
                MSF.set_TextMatrix(MSF.Row, 10, "0")
            End If
            ' Column 11 carries CdItem, which Insertproc and Updateproc write as TrnMINL.CdItem,
            ' so an item must be picked before this Enter.
            MSF.set_TextMatrix(MSF.Row, 11, txtitemcode.Text)
            btnsave1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The unit boxes only filter keys and move focus on Enter; their values mostly come from the
    ''' TextChanged handlers.
    ''' </summary>
    Private Sub txtunitqty_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtunitqty.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtunitqty))
        If Asc(e.KeyChar) = 13 Then
            txtunitrate.Focus()
        End If
    End Sub
    Private Sub txtunitrate_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtunitrate.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtunitrate))
        If Asc(e.KeyChar) = 13 Then
            txtunitamt.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter in the unit amount stages purchase qty and rate, unit qty and rate, and the amount
    ''' into grid columns 4 to 8 of MSF.Row. The item columns written by txtamt_KeyPress are left
    ''' untouched.
    ''' </summary>
    Private Sub txtunitamt_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtunitamt.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtunitamt))
        If Asc(e.KeyChar) = 13 Then

            Dim uq As String
            Dim ur As String

            uq = (txtunitqty.Text)
            ur = (txtunitrate.Text)

            MSF.set_TextMatrix(MSF.Row, 4, txtpurqty.Text)
            MSF.set_TextMatrix(MSF.Row, 5, txtpurrate.Text)

            MSF.set_TextMatrix(MSF.Row, 6, uq.ToString())
            MSF.set_TextMatrix(MSF.Row, 7, ur.ToString())

            MSF.set_TextMatrix(MSF.Row, 8, txtpuramt.Text)
            btnsave1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Runs on every change to the purchase quantity, including assignments made in code by
    ''' builddata, cleartextbox and the KeyPress handlers.
    ''' </summary>
    Private Sub txtpurqty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtpurqty.TextChanged
        Dim uq, ur As String
        Dim ur1 As Double
        Dim chk As Boolean

        ' The unit quantity is derived by GetUQty from the purchase quantity and CdItem. Without a
        ' selected item, the user is sent back to the item number and nothing else is recomputed.
        If txtpurqty.Text <> "" Then
            chk = (gridtxtitemno.TextBox1.Text <> "" And txtitemcode.Text <> "")

            If chk = True Then
                ur1 = GetUQty(CDbl(txtpurqty.Text), CInt(txtitemcode.Text))
                txtunitqty.Text = Format(ur1, "0.00")
            Else
                MsgBox("Please Enter The ItemNo or Item Name !!", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtitemno.TextBox1.Focus()
                Exit Sub
            End If

        End If

        ' A filled rate makes the amount qty x rate. Writing txtpuramt then runs
        ' txtamt_TextChanged, which copies the amount to the unit amount and reformats the rate.
        chk = (txtpurrate.Text <> "")
        If chk = True Then
            amt = Val(txtpurqty.Text) * Val(txtpurrate.Text)
            txtpuramt.Text = (amt)
        End If

        ' When the unit name equals the purchase unit name, the unit boxes copy the purchase boxes
        ' unchanged. After cleartextbox both labels are empty, so they also count as equal.
        chk = (lblunit.Text = lblPurunit.Text)
        If chk = True Then
            txtunitqty.Text = txtpurqty.Text
            txtunitrate.Text = txtpurrate.Text
            txtunitamt.Text = txtpuramt.Text

            ' The grid row is updated from here only in EDIT MODE, because an edit can change
            ' quantities without going through txtamt_KeyPress.
            chk = (lblmode.Text = "EDIT MODE")
            If chk = True Then
                uq = (txtunitqty.Text)
                ur = (txtunitrate.Text)

                MSF.set_TextMatrix(MSF.Row, 4, txtpurqty.Text)
                MSF.set_TextMatrix(MSF.Row, 5, txtpurrate.Text)

                MSF.set_TextMatrix(MSF.Row, 6, uq.ToString())
                MSF.set_TextMatrix(MSF.Row, 7, ur.ToString())

                MSF.set_TextMatrix(MSF.Row, 8, txtpuramt.Text)
            End If
        End If
        txtpurqty.Tag = 0

    End Sub
    ''' <summary>
    ''' Only refreshes the shared amt value; the amount box itself is written by the KeyPress and
    ''' quantity handlers.
    ''' </summary>
    Private Sub txtrate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtpurrate.TextChanged
        If txtpurqty.Text <> "" Then
            amt = Val(txtpurqty.Text) * Val(txtpurrate.Text)
        End If
    End Sub
    ''' <summary>
    ''' Every amount change is mirrored to the unit amount. When a quantity exists, the rate is
    ''' rederived and shown to two decimals: qty 3 and amount 10 give 3.33.
    ''' </summary>
    Private Sub txtamt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtpuramt.TextChanged
        txtunitamt.Text = txtpuramt.Text
        If txtpurqty.Text <> "" Then
            rate = Val(txtpuramt.Text) / Val(txtpurqty.Text)
            txtpurrate.Text = Format(rate, "0.00")
        End If
    End Sub
    Private Sub txtunitqty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtunitqty.TextChanged

    End Sub
    Private Sub txtunitrate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtunitrate.TextChanged

    End Sub
    ''' <summary>
    ''' Keeps the purchase amount equal to the unit amount. With matching unit names, the unit boxes
    ''' are refreshed from the purchase boxes; otherwise unit rate = unit amount / unit quantity,
    ''' e.g. 60 / 12 = 5.00.
    ''' </summary>
    Private Sub txtunitamt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtunitamt.TextChanged
        txtpuramt.Text = txtunitamt.Text
        If txtunitqty.Text <> "" Then
            If lblunit.Text = lblPurunit.Text Then
                txtunitqty.Text = txtpurqty.Text
                txtunitrate.Text = txtpurrate.Text
                txtunitamt.Text = txtpuramt.Text
            Else
                rate = Val(txtunitamt.Text) / Val(txtunitqty.Text)
                txtunitrate.Text = Format(rate, "0.00")
            End If
        End If
    End Sub
    ''' <summary>
    ''' New discards the current input and returns to INSERT MODE with a fresh entry number. Save is
    ''' enabled only if the Add right is granted.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        cleartextbox()
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub
    ''' <summary>
    ''' Save re-checks the right for the current mode; without it the form is cleared and nothing is
    ''' written.
    ''' </summary>
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        If lblmode.Text.ToUpper() = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If

        If btnsave1.Enabled = False Then
            cleartextbox()
        End If

        If btnsave1.Enabled = False Then
            Exit Sub
        End If

        ' Val gives 0 for "0.00" and for text that starts with a non-digit, so both count as
        ' missing. The unit quantity check sends focus to the purchase quantity because the unit
        ' box is hidden.
        If txtpurqty.Text = "" Or Val(txtpurqty.Text) = 0 Then
            MsgBox("Please Enter The Purchase unitQty !", MsgBoxStyle.OkOnly, MsgTitle)
            txtpurqty.Focus()
            Exit Sub

        ElseIf txtunitqty.Text = "" Or Val(txtunitqty.Text) = 0 Then
            MsgBox("Please Enter The unitQty !", MsgBoxStyle.OkOnly, MsgTitle)
            txtpurqty.Focus()
            Exit Sub

        Else
            ' A new entry is refused when a current opening entry already exists for the same item
            ' number, and the same check is repeated by item name. Only one live opening entry per
            ' item can be inserted from here.
            If lblmode.Text = "INSERT MODE" Then
                sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, MstGen.Name, TrnMINL.RecdQty," & _
                " TrnMINL.Rate, TrnMINL.Amount, TrnMINL.Issueunitqty, TrnMINL.IssRQty, MstItm.CdItem," & _
                " TrnMINL.Data,TrnMINL.EntNo, TrnMINL.UnitQty, TrnMINL.Urate, TrnMINL.RecdQty - TrnMINL.Purchissueqty AS IssPurUnitQty" & _
                " FROM MstItm INNER JOIN TrnMINL ON MstItm.CdItem = TrnMINL.CdItem" & _
                " INNER JOIN MstGen ON TrnMINL.CdLocation = MstGen.MstID " & _
                " where MstGen.MstName = 'Location' AND TrnMINL.Data = 'OPN'and TrnMINL.IsEditDel='C' and MstItm.ItemNo=@ItemNo"

                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNo", gridtxtitemno.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read() Then

                    MsgBox("You can't save this record because this itemno opening entry all ready Exists!! ", MsgBoxStyle.Information, MsgTitle)
                    gridtxtitemno.TextBox1.Focus()
                    cn.Close()

                    Exit Sub
                End If

                sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, MstGen.Name, TrnMINL.RecdQty," & _
                " TrnMINL.Rate, TrnMINL.Amount, TrnMINL.Issueunitqty, TrnMINL.IssRQty, MstItm.CdItem," & _
                " TrnMINL.Data,TrnMINL.EntNo, TrnMINL.UnitQty, TrnMINL.Urate, TrnMINL.RecdQty - TrnMINL.Purchissueqty AS IssPurUnitQty" & _
                " FROM MstItm INNER JOIN TrnMINL ON MstItm.CdItem = TrnMINL.CdItem" & _
                " INNER JOIN MstGen ON TrnMINL.CdLocation = MstGen.MstID " & _
                " where MstGen.MstName = 'Location' AND TrnMINL.Data = 'OPN'and TrnMINL.IsEditDel='C' and MstItm.ItemNmE=@ItemNmE"

                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNmE", gridtxtname.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read() Then

                    MsgBox("You can't save this record because this itemno opening entry all ready Exists!! ", MsgBoxStyle.Information, MsgTitle)
                    gridtxtitemno.TextBox1.Focus()
                    cn.Close()

                    Exit Sub
                End If
            End If
            ' An empty txtcode means codegenerate failed, leaving the insert with no EntNo to use.
            If lblmode.Text = "INSERT MODE" Then
                If txtcode.Text = "" Then
                    MsgBox("The Entry No Is Not Generated !!", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If
                If MsgBox("Are U Sure Want To Insert", MsgBoxStyle.YesNo) = vbYes Then
                    Insertproc()
                Else
                    Exit Sub
                End If
            Else
                If MsgBox("Are U Sure Want To Update", MsgBoxStyle.YesNo) = vbYes Then
                    Updateproc()
                Else
                    Exit Sub
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Delete acts only in EDIT MODE, on the entry recorded through row and oldcode by the last
    ''' grid selection.
    ''' </summary>
    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        If lblmode.Text = "EDIT MODE" Then
            If MsgBox("Are U Sure Want To Delete", MsgBoxStyle.YesNo) = vbYes Then
                ' The block applies only when both column 9 (issued unit quantity) and column 13
                ' are above zero. The grid selection handlers have already disabled Delete when
                ' column 9 alone is above zero.
                If Val(MSF.get_TextMatrix(row, 9)) > 0 And Val(MSF.get_TextMatrix(row, 13)) > 0 Then
                    MsgBox("Issue Qty Is Greater Than Zero, So You Can't Delete Record !!", MsgBoxStyle.OkOnly, MsgTitle)
                    txtpurqty.Focus()
                    Exit Sub
                End If
                'Begin Tarsaction
                Try
                    If ConCommit.State = ConnectionState.Closed Then
                        ConCommit.Open()
                    End If
                    ' Start a local transaction.
                    Trans = ConCommit.BeginTransaction()
                    ' Must assign both transaction object and connection 
                    ' to Command object for a pending local transaction
                    CmdCommit.Transaction = Trans
                    ' The row is not removed. IsEditDel becomes 'D', along with the deleting user,
                    ' host and server time. fillmsf, the search and the duplicate checks all
                    ' filter on 'C', so the entry drops out of them.
                    sql = "Update TrnMINL set IsEditDel='D' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where EntNo=@EntNo"

                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString())
                    CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString())
                    CmdCommit.Parameters.AddWithValue("@EntNo", Convert.ToString(oldcode))
                    ' k keeps the affected row count for the message shown after the Try block.
                    k = CmdCommit.ExecuteNonQuery
                    CmdCommit.Parameters.Clear()
                    ' Stockcalculate runs before Commit, so an exception from it lands in the
                    ' Catch and rolls back the soft delete too.
                    Stockcalculate("OPN", "D", gridtxtitemno.TextBox1.Text, CDbl(txtunitqty.Text), CDbl(txtpurqty.Text), 0, 0)
                    Trans.Commit()
                Catch ex As Exception
                    Try
                        ' Attempt to roll back the transaction.
                        If Trans.Connection IsNot Nothing Then
                            Trans.Rollback()
                        End If
                    Catch excep As SqlException
                        ' Handle any errors that may have occurred on the server that would cause the rollback to fail, such as a closed connection.
                        If Trans.Connection IsNot Nothing Then
                            MsgBox("An exception of type " & excep.GetType.ToString() & " was encountered while attempting to roll back the transaction.")
                        End If
                    End Try
                    MsgBox("Data Not Deleted " & vbCr & "An exception of type " & ex.GetType.ToString() &
                    " was encountered while Deleting the data.")

                    ' Exit Sub leaves only after the Finally block has closed ConCommit and
                    ' disposed the command and transaction, and the result message below is
                    ' skipped.
                    Exit Sub

                Finally
                    CmdCommit.Dispose()
                    ConCommit.Close()
                    Trans.Dispose()
                End Try
                'commit Upto Here
                If k > 0 Then
                    ' A successful delete resets the form, and the grid is refilled without the
                    ' deleted entry.
                    MsgBox("Record Is Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                    cleartextbox()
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
    ''' Replaces the grid with current opening entries whose item number starts with the typed
    ''' number, or, when that box is empty, whose name starts with the typed name.
    ''' </summary>
    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        Dim k As Integer
        k = 1
        If gridtxtitemno.TextBox1.Text <> "" Then
            sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, MstGen.Name, TrnMINL.RecdQty," & _
            " TrnMINL.Rate, TrnMINL.Amount, TrnMINL.Issueunitqty, TrnMINL.IssRQty, MstItm.CdItem," & _
            " TrnMINL.Data,TrnMINL.EntNo, TrnMINL.UnitQty, TrnMINL.Urate, TrnMINL.RecdQty - TrnMINL.Purchissueqty AS IssPurUnitQty FROM MstItm INNER JOIN TrnMINL ON MstItm.CdItem = TrnMINL.CdItem INNER JOIN MstGen ON TrnMINL.CdLocation = MstGen.MstID  where MstGen.MstName = 'Location' AND TrnMINL.Data = 'OPN'and TrnMINL.IsEditDel='C' and MstItm.ItemNo Like @ItemNo  "
        Else

            sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, MstGen.Name, TrnMINL.RecdQty," & _
            " TrnMINL.Rate, TrnMINL.Amount, TrnMINL.Issueunitqty, TrnMINL.IssRQty, MstItm.CdItem," & _
            " TrnMINL.Data,TrnMINL.EntNo, TrnMINL.UnitQty, TrnMINL.Urate, TrnMINL.RecdQty - TrnMINL.Purchissueqty AS IssPurUnitQty FROM MstItm INNER JOIN TrnMINL ON MstItm.CdItem = TrnMINL.CdItem INNER JOIN MstGen ON TrnMINL.CdLocation = MstGen.MstID  where MstGen.MstName = 'Location' AND TrnMINL.Data = 'OPN'and TrnMINL.IsEditDel='C' and MstItm.ItemNmE Like @ItemNmE  "

        End If

        cmd = New SqlCommand(sql, cn)
        ' Both parameters are always added with '%' appended for a prefix match, so 'AB' becomes
        ' 'AB%'. An empty name gives '%', which lists every current entry.
        cmd.Parameters.AddWithValue("@ItemNo", gridtxtitemno.TextBox1.Text & "%")
        cmd.Parameters.AddWithValue("@ItemNmE", gridtxtname.TextBox1.Text & "%")
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        MSF.Rows = 1 'Set Clear Grid 
        MSF.Rows = 2 'Set Blank Row Two

        MSF.Visible = False
        ' Uses the same column map as fillmsf, except that column 15 (unit) is not filled, so
        ' MSF_SelChange shows an empty unit for search results.
        While dr.Read()
            MSF.set_TextMatrix(MSF.Row, 0, k.ToString())
            If Convert.ToString(dr.GetValue(0)) <> " " And Not (dr.IsDBNull(0)) Then
                MSF.set_TextMatrix(MSF.Row, 1, dr.GetString(0))
            End If

            If Convert.ToString(dr.GetValue(1)) <> " " And Not (dr.IsDBNull(1)) Then
                MSF.set_TextMatrix(MSF.Row, 2, dr.GetString(1))
            End If

            If Convert.ToString(dr.GetValue(2)) <> " " And Not (dr.IsDBNull(2)) Then
                MSF.set_TextMatrix(MSF.Row, 3, dr.GetString(2))
            End If

            If Convert.ToString(dr.GetValue(3)) <> " " And Not (dr.IsDBNull(3)) Then
                MSF.set_TextMatrix(MSF.Row, 4, dr.GetDouble(3))
            End If

            If Convert.ToString(dr.GetValue(4)) <> " " And Not (dr.IsDBNull(4)) Then
                MSF.set_TextMatrix(MSF.Row, 5, dr.GetDouble(4))
            End If

            If Convert.ToString(dr.GetValue(5)) <> " " And Not (dr.IsDBNull(5)) Then
                MSF.set_TextMatrix(MSF.Row, 8, dr.GetDouble(5))
            End If

            'show iss qty
            If Convert.ToString(dr.GetValue(6)) <> " " And Not (dr.IsDBNull(6)) Then
                MSF.set_TextMatrix(MSF.Row, 9, dr.GetDouble(6))
            End If

            If Convert.ToString(dr.GetValue(7)) <> " " And Not (dr.IsDBNull(7)) Then
                MSF.set_TextMatrix(MSF.Row, 10, dr.GetDouble(7))
            End If

            If Convert.ToString(dr.GetValue(8)) <> " " And Not (dr.IsDBNull(8)) Then
                MSF.set_TextMatrix(MSF.Row, 11, dr.GetInt64(8))
            End If

            'entno
            If Convert.ToString(dr.GetValue(10)) <> " " And Not (dr.IsDBNull(10)) Then
                MSF.set_TextMatrix(MSF.Row, 12, dr.GetInt64(10))
            End If

            'unit qty
            If Convert.ToString(dr.GetValue(11)) <> " " And Not (dr.IsDBNull(11)) Then
                MSF.set_TextMatrix(MSF.Row, 6, dr.GetDouble(11))
            End If

            'unit rate
            If Convert.ToString(dr.GetValue(12)) <> " " And Not (dr.IsDBNull(12)) Then
                MSF.set_TextMatrix(MSF.Row, 7, dr.GetDouble(12))
            End If

            If Convert.ToString(dr.GetValue(13)) <> " " And Not (dr.IsDBNull(13)) Then
                MSF.set_TextMatrix(MSF.Row, 13, dr.GetDouble(13))
            End If

            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
            k = k + 1

        End While
        MSF.Visible = True
    End Sub
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Writes the staged grid row MSF.Row as a new TrnMINL entry numbered txtcode. Stockcalculate
    ''' and the TrnSubIssueL rate update then run in the same transaction.
    ''' </summary>
    Private Sub Insertproc()
        Dim locid, k As Integer

        ' Turns the location name in column 3 back into its MstID; if no row matches, locid keeps
        ' its default of 0.
        sql = "SELECT MstID FROM MstGen where MstName = 'Location' AND Name = @Name"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Name", MSF.get_TextMatrix(MSF.Row, 3))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read() Then
            locid = dr.GetInt32(0)
        End If

        cn.Close()


        'Begin Tarsaction
        Try
            If ConCommit.State = ConnectionState.Closed Then
                ConCommit.Open()
            End If
            ' Start a local transaction.
            Trans = ConCommit.BeginTransaction()
            ' Must assign both transaction object and connection 
            ' to Command object for a pending local transaction
            CmdCommit.Transaction = Trans
            ' RecdQty, ApprovedQty and AppunitQty all take column 4, and Rate, Urate and NewRate
            ' all take column 5. UnitQty and NewUrate come from the text boxes, while the order,
            ' tax and discount columns are fixed at '0'.
            sql = "insert into TrnMINL(EntNo,CdItem,CdLocation,CdPONo,POQty,ChlnQty,RecdQty,ApprovedQty,AppunitQty," & _
            "Rate,DisPer,DisAmt,VatPer,VatAmt,AVatPer,AVatAmt,Amount,CdDept,Status,CdPurUnit,PurQty,CdUnit,UnitQty,PendingMIN" & _
            ",Issueunitqty,IssRQty,Data,IsEditDel,Urate,NewUrate,NewRate,Purchissueqty) values(@EntNo,@CdItem,@CdLocation" & _
            ",'0','0','0',@RecdQty,@RecdQty,@RecdQty,@Rate,'0','0','0','0','0','0',@Amount,'0','0','0','0','0',@UnitQty,'0',@Issueunitqty" & _
            ",@IssRQty,'OPN','C',@Rate,@NewUrate,@Rate,@Purchissueqty)"

            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
            CmdCommit.Parameters.AddWithValue("@CdItem", MSF.get_TextMatrix(MSF.Row, 11))
            CmdCommit.Parameters.AddWithValue("@CdLocation", locid.ToString())
            CmdCommit.Parameters.AddWithValue("@RecdQty", MSF.get_TextMatrix(MSF.Row, 4))
            CmdCommit.Parameters.AddWithValue("@Rate", MSF.get_TextMatrix(MSF.Row, 5))
            CmdCommit.Parameters.AddWithValue("@Amount", MSF.get_TextMatrix(MSF.Row, 8))
            CmdCommit.Parameters.AddWithValue("@UnitQty", txtunitqty.Text)
            ' Columns 9 and 10 hold '0', set by txtamt_KeyPress in INSERT MODE; Purchissueqty
            ' takes column 13 as staged.
            CmdCommit.Parameters.AddWithValue("@Issueunitqty", MSF.get_TextMatrix(MSF.Row, 9))
            CmdCommit.Parameters.AddWithValue("@IssRQty", MSF.get_TextMatrix(MSF.Row, 10))
            CmdCommit.Parameters.AddWithValue("@NewUrate", txtunitrate.Text)
            CmdCommit.Parameters.AddWithValue("@Purchissueqty", MSF.get_TextMatrix(MSF.Row, 13))
            k = CmdCommit.ExecuteNonQuery
            CmdCommit.Parameters.Clear()
            ' Stock is adjusted in mode 'I' from the unit and purchase quantities in the boxes,
            ' after the row has been inserted.
            Stockcalculate("OPN", "I", gridtxtitemno.TextBox1.Text, CDbl(txtunitqty.Text), CDbl(txtpurqty.Text), 0, 0)
            'Update TrnSubIssueL
            sql = "update TrnSubIssueL set Rate=@SubRate , Prate=@SubPrate Where  CdItem=@SubCdItem And MINNo=@SubMINNo"
            ' TrnSubIssueL rows for this item whose MINNo equals the entry number get the unit
            ' rate from column 7 and the purchase rate from column 5.
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@SubRate", MSF.get_TextMatrix(MSF.Row, 7))
            CmdCommit.Parameters.AddWithValue("@SubPrate", MSF.get_TextMatrix(MSF.Row, 5))
            CmdCommit.Parameters.AddWithValue("@SubCdItem", MSF.get_TextMatrix(MSF.Row, 11))
            CmdCommit.Parameters.AddWithValue("@SubMINNo", txtcode.Text)
            CmdCommit.ExecuteNonQuery()
            CmdCommit.Parameters.Clear()

            ' Nothing is committed unless the insert, Stockcalculate and the TrnSubIssueL update
            ' all succeed.
            Trans.Commit()

        Catch ex As Exception
            ' Rollback is attempted only while the transaction still has a connection. A failed
            ' rollback is reported, and the message for the original error still follows.
            Try
                ' Attempt to roll back the transaction.
                If Trans.Connection IsNot Nothing Then
                    Trans.Rollback()
                End If
            Catch excep As SqlException
                ' Handle any errors that may have occurred on the server that would cause the rollback to fail, such as a closed connection.
                If Trans.Connection IsNot Nothing Then
                    MsgBox("An exception of type " & excep.GetType.ToString() &
                    " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            MsgBox("Data Not Inserted " & vbCr & "An exception of type " & ex.GetType.ToString() &
            " was encountered while inserting the data.")

            Exit Sub

        Finally
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try

        'commit Upto Here
        If k > 0 Then
            ' Only a positive row count clears the form, which also generates the next entry
            ' number.
            MsgBox("Record Is Successfully Inserted !!", MsgBoxStyle.OkOnly, MsgTitle)
            cleartextbox()
        End If

        cn.Close()
    End Sub
    ''' <summary>
    ''' Rewrites the entry numbered txtcode from the staged grid row and passes the old and new
    ''' quantities to Stockcalculate, all in one transaction.
    ''' </summary>
    Private Sub Updateproc()
        Dim locid, k As Integer
        Dim puq As Double

        ' Refuses the edit only when the unit quantity is below column 9 of row (rounded by CLng)
        ' and the purchase quantity is also below column 13. Example: with column 9 = 5 and column
        ' 13 = 4, unit 3 with purchase 2 is refused, but unit 6 passes.
        If Val(txtunitqty.Text) < Convert.ToDouble(CLng(Val(MSF.get_TextMatrix(row, 9)))) And Val(txtpurqty.Text) < Val(MSF.get_TextMatrix(row, 13)) Then
            MsgBox("QTY Is Not Less Then Issue Qty !!", MsgBoxStyle.OkOnly, MsgTitle)
            txtunitqty.Focus()
            Exit Sub

        End If

        sql = "SELECT MstID FROM MstGen where MstName = 'Location' AND Name = @Name"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Name", MSF.get_TextMatrix(MSF.Row, 3))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read() Then
            locid = dr.GetInt32(0)
        End If

        cn.Close()

        ' puq is column 4 minus column 13 and is stored as Purchissueqty; e.g. a staged quantity
        ' of 12 with column 13 at 6 stores 6.
        puq = Val(MSF.get_TextMatrix(MSF.Row, 4)) - Val(MSF.get_TextMatrix(MSF.Row, 13))

        'Begin Tarsaction
        Try
            If ConCommit.State = ConnectionState.Closed Then
                ConCommit.Open()
            End If
            ' Start a local transaction.
            Trans = ConCommit.BeginTransaction()
            ' Must assign both transaction object and connection 
            ' to Command object for a pending local transaction
            CmdCommit.Transaction = Trans

            ' Every column of the entry is rewritten, including the fixed zeros, Data 'OPN' and
            ' IsEditDel 'C'. Unlike Insertproc, UnitQty and NewUrate come from grid columns 6 and
            ' 7 rather than from the text boxes.
            sql = "Update TrnMINL set CdItem=@CdItem,CdLocation=@CdLocation" & _
            ",CdPONo='0',POQty='0',ChlnQty='0',RecdQty=@RecdQty,ApprovedQty=@RecdQty" & _
            ",AppUnitQty=@RecdQty,Rate=@Rate,DisPer='0',DisAmt='0',VatPer='0',VatAmt='0',AVatPer='0'" & _
            ",AVatAmt='0',Amount=@Amount,CdDept='0',Status='0',CdPurUnit='0',PurQty='0',CdUnit='0'" & _
            ",UnitQty=@UnitQty,PendingMIN='0',Issueunitqty=@Issueunitqty,IssRQty=@IssRQty" & _
            ",Data='OPN',IsEditDel='C',Urate=@Rate,NewUrate=@NewUrate,NewRate=@Rate,Purchissueqty=@Purchissueqty where EntNo=@EntNo"
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@CdItem", MSF.get_TextMatrix(MSF.Row, 11))
            CmdCommit.Parameters.AddWithValue("@CdLocation", locid.ToString())
            CmdCommit.Parameters.AddWithValue("@RecdQty", MSF.get_TextMatrix(MSF.Row, 4))
            CmdCommit.Parameters.AddWithValue("@Rate", MSF.get_TextMatrix(MSF.Row, 5))
            CmdCommit.Parameters.AddWithValue("@Amount", MSF.get_TextMatrix(MSF.Row, 8))
            CmdCommit.Parameters.AddWithValue("@UnitQty", MSF.get_TextMatrix(MSF.Row, 6))
            CmdCommit.Parameters.AddWithValue("@Issueunitqty", MSF.get_TextMatrix(MSF.Row, 9))
            CmdCommit.Parameters.AddWithValue("@IssRQty", MSF.get_TextMatrix(MSF.Row, 10))
            CmdCommit.Parameters.AddWithValue("@NewUrate", MSF.get_TextMatrix(MSF.Row, 7))
            CmdCommit.Parameters.AddWithValue("@Purchissueqty", puq.ToString())
            ' EntNo comes from txtcode, which builddata loaded; oldcode is not read by the update.
            CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
            k = CmdCommit.ExecuteNonQuery
            CmdCommit.Parameters.Clear()

            ' Mode 'E' passes the quantities builddata loaded into OldUQty and OldPUQty alongside
            ' the new ones.
            Stockcalculate("OPN", "E", gridtxtitemno.TextBox1.Text, CDbl(txtunitqty.Text), CDbl(txtpurqty.Text), OldUQty, OldPUQty)

            'UpDate TrnSubIssueL  tbls
            sql = "update TrnSubIssueL set Rate=@SubRate , Prate=@SubPrate Where  CdItem=@SubCdItem And MINNo=@SubMINNo"
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@SubRate", MSF.get_TextMatrix(MSF.Row, 7))
            CmdCommit.Parameters.AddWithValue("@SubPrate", MSF.get_TextMatrix(MSF.Row, 5))
            CmdCommit.Parameters.AddWithValue("@SubCdItem", MSF.get_TextMatrix(MSF.Row, 11))
            CmdCommit.Parameters.AddWithValue("@SubMINNo", txtcode.Text)
            CmdCommit.ExecuteNonQuery()
            CmdCommit.Parameters.Clear()

            Trans.Commit()

        Catch ex As Exception
            Try
                ' Attempt to roll back the transaction.
                If Trans.Connection IsNot Nothing Then
                    Trans.Rollback()
                End If
            Catch excep As SqlException
                ' Handle any errors that may have occurred on the server that would cause the rollback to fail, such as a closed connection.
                If Trans.Connection IsNot Nothing Then
                    MsgBox("An exception of type " & excep.GetType.ToString() &
                    " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            MsgBox("Data Not Updated  " & vbCr & "An exception of type " & ex.GetType.ToString() &
            " was encountered while Updating the data.")

            Exit Sub

        Finally
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try

        'commit Upto Here
        If k > 0 Then
            ' As with insert, a positive row count clears the form and refreshes the grid.
            MsgBox("Record Is Successfully Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
            cleartextbox()
        End If

        cn.Close()
    End Sub
    ''' <summary>
    ''' Returns the form to a new entry. Clearing the boxes raises their TextChanged handlers, so
    ''' the grid is reset after them and only then refilled.
    ''' </summary>
    Private Sub cleartextbox()
        txtcode.Text = ""

        txtitemcode.Text = ""
        gridtxtitemno.TextBox1.Text = ""
        gridtxtitemno.gridvis()

        lblPurunit.Text = ""
        lblunit.Text = ""

        gridtxtname.TextBox1.Text = ""
        gridtxtname.gridvis()

        gridtxtloc.TextBox1.Text = ""
        gridtxtloc.gridvis()

        txtpurqty.Text = ""
        txtpurrate.Text = ""
        txtpuramt.Text = ""

        txtunitqty.Text = ""
        txtunitrate.Text = ""
        txtunitamt.Text = ""

        MSF.Rows = 1 'Set Clear Grid 
        MSF.Rows = 2 'Set Blank Row Two
        ' codegenerate runs before fillmsf, the same order as in Load, so after a save the number
        ' follows the entry just written.
        codegenerate()
        fillmsf()
        lblmode.Text = "INSERT MODE"
        gridtxtitemno.TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Records the selected entry number and row before loading the entry; the trailing blank row
    ''' has no EntNo and is ignored.
    ''' </summary>
    Private Sub MSF_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.DblClick
        oldcode = (MSF.get_TextMatrix(MSF.Row, 12))
        row = MSF.Row
        If MSF.get_TextMatrix(MSF.Row, 12) <> "" Then
            ' Delete is disabled when the row already has an issued unit quantity, and builddata
            ' keeps that setting unless Del is not granted.
            If Val(MSF.get_TextMatrix(MSF.Row, 9)) > 0 Then
                btndelete1.Enabled = False
            Else
                btndelete1.Enabled = True
            End If
            builddata(CInt(MSF.get_TextMatrix(MSF.Row, 12)))
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Enter on a grid row does the same as a double-click.
    ''' </summary>
    Private Sub MSF_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent
        If e.keyAscii = 13 Then
            oldcode = (MSF.get_TextMatrix(MSF.Row, 12))
            row = MSF.Row
            If MSF.get_TextMatrix(MSF.Row, 12) <> "" Then
                If Val(MSF.get_TextMatrix(MSF.Row, 9)) > 0 Then
                    btndelete1.Enabled = False
                Else
                    btndelete1.Enabled = True
                End If
                builddata(CInt(MSF.get_TextMatrix(MSF.Row, 12)))
            Else
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads one opening entry by EntNo into the boxes and switches to EDIT MODE; this query does
    ''' not filter on IsEditDel.
    ''' </summary>
    Private Sub builddata(ByVal autono As Integer)
        lblmode.Text = "EDIT MODE"
        ' OldUQty and OldPUQty start at 0, so an entry with null quantities passes 0 to
        ' Stockcalculate in Updateproc.
        OldUQty = 0
        OldPUQty = 0
        sql = "SELECT  TrnMINL.CdItem, MstItm.ItemNo, MstItm.ItemNmE" & _
        ", MstGen.Name, TrnMINL.RecdQty, TrnMINL.Rate, TrnMINL.Amount, TrnMINL.Issueqty" & _
        ", TrnMINL.IssRQty, TrnMINL.EntNo, MstItm.Unit, TrnMINL.UnitQty, TrnMINL.Urate FROM TrnMINL" & _
        " INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem" & _
        " INNER JOIN MstGen ON TrnMINL.CdLocation = MstGen.MstID" & _
        " where MstGen.MstName = 'Location' AND TrnMINL.Data = 'OPN' AND TrnMINL.EntNo = '" & autono.ToString() & "' "

        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read() Then

            If Convert.ToString(dr.GetValue(0)) <> " " And Not (dr.IsDBNull(0)) Then
                txtitemcode.Text = dr.GetInt64(0)
            End If

            If Convert.ToString(dr.GetValue(1)) <> " " And Not (dr.IsDBNull(1)) Then
                gridtxtitemno.TextBox1.Text = dr.GetString(1)
                gridtxtitemno.gridvis()
            End If

            If Convert.ToString(dr.GetValue(2)) <> " " And Not (dr.IsDBNull(2)) Then
                gridtxtname.TextBox1.Text = dr.GetString(2)
                gridtxtname.gridvis()
            End If

            If Convert.ToString(dr.GetValue(3)) <> " " And Not (dr.IsDBNull(3)) Then
                gridtxtloc.TextBox1.Text = dr.GetString(3)
                gridtxtloc.gridvis()
            End If
            'purqty
            If Convert.ToString(dr.GetValue(4)) <> " " And Not (dr.IsDBNull(4)) Then
                ' The purchase quantity is kept in OldPUQty and is written to txtpurqty only after
                ' the reader is closed.
                OldPUQty = dr.GetDouble(4)
            End If

            If Convert.ToString(dr.GetValue(5)) <> " " And Not (dr.IsDBNull(5)) Then
                txtpurrate.Text = dr.GetDouble(5)
            End If

            If Convert.ToString(dr.GetValue(6)) <> " " And Not (dr.IsDBNull(6)) Then
                txtpuramt.Text = dr.GetDouble(6)
                ' Setting the amount recomputes the rate from the qty still in the box, so the
                ' loaded rate is put back.
                If Not (dr.IsDBNull(5)) Then
                    txtpurrate.Text = dr.GetDouble(5)
                End If
            End If

            If Convert.ToString(dr.GetValue(9)) <> " " And Not (dr.IsDBNull(9)) Then
                ' txtcode now holds this entry's number, which Updateproc uses as EntNo.
                txtcode.Text = dr.GetInt64(9)
            End If

            If Convert.ToString(dr.GetValue(10)) <> " " And Not (dr.IsDBNull(10)) Then
                lblPurunit.Text = dr.GetString(10)
            End If

            If Convert.ToString(dr.GetValue(11)) <> " " And Not (dr.IsDBNull(11)) Then
                ' The stored unit quantity is kept as OldUQty for the 'E' call to Stockcalculate.
                OldUQty = dr.GetDouble(11)
                txtunitqty.Text = dr.GetDouble(11).ToString()
            End If


            If Convert.ToString(dr.GetValue(12)) <> " " And Not (dr.IsDBNull(12)) Then
                txtunitrate.Text = dr.GetDouble(12)
            End If

        End If
        cn.Close()
        ' Setting the quantity here runs txtpurqty_TextChanged in EDIT MODE. That handler needs
        ' txtitemcode, set above, for GetUQty, rewrites the unit quantity and amount, and with
        ' matching unit labels also rewrites grid columns 4 to 8.
        txtpurqty.Text = CStr(OldPUQty)

        ' lblunit gets the item's PurchaseUnit name, the same value the item handlers put there.
        sql = "SELECT MstGen.Name" & _
        " FROM MstItm INNER JOIN MstGen ON MstItm.PurchaseUnit = MstGen.MstID" & _
        " WHERE MstGen.MstName = 'UNIT' AND MstItm.CdItem = '" & txtitemcode.Text & "'"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read() Then
            If Convert.ToString(dr.GetValue(0)) <> " " And Not (dr.IsDBNull(0)) Then
                lblunit.Text = dr.GetString(0)
            End If
        End If
        cn.Close()

        gridtxtname.TextBox1.Focus()

        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        ' When Del is granted, Delete stays as the caller left it, so the issued-quantity check
        ' from the grid handlers is not undone.
        btndelete1.Enabled = IIf(URights.Del = 0, False, btndelete1.Enabled)
    End Sub
    ''' <summary>
    ''' The radio buttons only move focus. Which field btnsearch1_Click searches depends only on
    ''' whether the item number box is empty.
    ''' </summary>
    Private Sub rbitemcode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbitemcode.CheckedChanged
        If rbitemcode.Checked = True Then
            gridtxtitemno.TextBox1.Focus()
        Else
            gridtxtname.TextBox1.Focus()
        End If
    End Sub

    Private Sub rbitemname_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbitemname.CheckedChanged
        If rbitemname.Checked = True Then
            gridtxtname.TextBox1.Focus()
        Else
            gridtxtitemno.TextBox1.Focus()
        End If
    End Sub

    Private Sub PanBtn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub

    ''' <summary>
    ''' Shows the unit held in column 15 for the newly selected row.
    ''' </summary>
    Private Sub MSF_SelChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.SelChange

        lblItemUnit.Text = MSF.get_TextMatrix(MSF.Row, 15).ToString
    End Sub

End Class
End Namespace
