' Saves, updates and deletes an equipment record together with its component lines, and handles
' cell editing in the flex grids that hold those lines. The equipment header is a MstItm row with
' Data 'MQP' and a code from getcode. Its lines are MstEQPL rows built from the grids MSF, MSF1
' and MSF2. savedata checks the name and looks for duplicate items in MSF1 and MSF2, then calls
' updateitem or insertitem depending on whether the code already exists. All database work shares
' the form's cn connection and cmd command, and most steps close and reopen cn around each call so
' no earlier reader is left open.
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm115_EquipmentMaster_Calculation
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Places the edit box over the current MSFCAL cell. Cell positions come in twips, and dividing
    ''' by 15 converts them to pixels at the standard 96 DPI (15 twips per pixel), so a CellLeft of
    ''' 1500 twips becomes an offset of 100 pixels. The box is loaded with the cell text and gets
    ''' focus. The queued Home, Shift+End keystrokes then select all of that text, so typing
    ''' replaces it.
    ''' </summary>
    Private Sub SetTextBox3()
        txtset3.Left = MSFCAL.Left + MSFCAL.CellLeft / 15
        txtset3.Top = MSFCAL.Top + MSFCAL.CellTop / 15
        txtset3.Height = MSFCAL.CellHeight / 15
        txtset3.Width = MSFCAL.CellWidth / 15
        txtset3.Visible = True
        txtset3.Text = MSFCAL.Text
        SendKeys.Send("{Home}+{End}")
        txtset3.Focus()


    End Sub

    ''' <summary>
    ''' Returns the next equipment code for the current branch. The code is the branch number
    ''' followed by a six-digit serial, and the query keeps only codes whose quotient by 1000000
    ''' equals the branch. When no code exists yet, the string is built directly: branch 12 gives
    ''' "12000001". Otherwise the highest code is incremented: "12000045" + 1 is numeric addition in
    ''' Visual Basic and yields 12000046. ExecuteScalar returns Nothing when there are no rows, and
    ''' Convert.ToString turns that into the empty string tested below.
    ''' </summary>
    Private Function getcode() As Integer
        cmd = New SqlClient.SqlCommand("select TOP 1 CdItem as maxcd from MstItm where CdItem/1000000=@branch order by CdItem desc", cn)
        cmd.Parameters.AddWithValue("@branch", "" & branch)
        cn.Close()
        cn.Open()
        Dim item As String
        Dim r As String = Convert.ToString(cmd.ExecuteScalar)

        If r.ToString = "" Then
            item = branch & "000001"
        Else
            item = r + 1
        End If
        cn.Close()
        Return (item)
    End Function
    ''' <summary>
    ''' Reloads the equipment list with every MstItm row whose Data is 'MQP', sorted by number and
    ''' then name. ds.Reset drops the earlier table so Tables(0) is always the fresh result. The
    ''' cditem column stays in the source but is hidden from the user.
    ''' </summary>
    Private Sub fillgrid()
        ds.Reset()
        da = New SqlClient.SqlDataAdapter("select ItemNo As EquiptmentNo,ItemNme As EquiptmentName,cditem from MstItm where Data='MQP' order by itemno,itemnme", cn)
        cn.Close()
        cn.Open()
        da.Fill(ds, "MstItm")
        dgvitem.DataSource = ds.Tables(0)
        dgvitem.Columns(1).Width = 250
        cn.Close()

        dgvitem.Columns.Item(2).Visible = False
        dgvitem.RowHeadersVisible = False
    End Sub
    ''' <summary>
    ''' Puts the form into insert mode for a new equipment record. Setting each grid to one row
    ''' removes every data row, and setting it to two adds back a single empty entry row under the
    ''' header. A new code is fetched from getcode, and the list is refreshed.
    ''' </summary>
    Private Sub newdata()
        txtcdequipment.Text = ""

        txtequipmentno.Text = ""
        txtname.Text = ""
        txtsaledesc.Text = ""
        txtweight.Text = ""
        txtsize.Text = ""
        MSF.Rows = 1
        MSF.Rows = 2
        MSF1.Rows = 1
        MSF1.Rows = 2
        MSF2.Rows = 1
        MSF2.Rows = 2
        txtcdequipment.Text = getcode()
        lblmode.Text = "INSERT MODE"
        txtequipmentno.ReadOnly = False
        txtname.ReadOnly = False
        chkphydis.Checked = False
        fillgrid()
        txtequipmentno.Focus()
    End Sub
    ''' <summary>
    ''' Nothing is saved without an English name. Duplicate items in column 2 of MSF1 and MSF2 are
    ''' then rejected. Finally, whether the code already exists in MstItm decides between updateitem
    ''' and insertitem.
    ''' </summary>
    Private Sub savedata()

        If txtname.Text <> "" Then
            Dim isrecexists As Boolean
            Dim itm As String = ""
            Dim cmap As Integer = 0
            Dim st As Integer = 1
            ' Each row st is compared with every row j that has both a part number and an item, up
            ' to the row before the last grid row. Row st always matches itself, so a count of 1
            ' is normal. For example, if rows 1 and 3 both hold item X, then for st = 1 the count
            ' reaches 2 at j = 3, and the editor opens on row 3, column 2.
            For st = 1 To MSF1.Rows - 2
                For j = 1 To MSF1.Rows - 2
                    If MSF1.TextMatrix(j, 1) <> "" And MSF1.TextMatrix(j, 2) <> "" Then

                        If MSF1.TextMatrix(st, 2) = MSF1.TextMatrix(j, 2) Then

                            cmap = cmap + 1
                        End If

                        If cmap > 1 Then
                            MsgBox("Item Can Not Be Duplicate In The MSF1 Grid", MsgBoxStyle.Information, MsgTitle)
                            MSF1.Row = j
                            MSF1.Col = 2
                            SetATextBox1()
                            Exit Sub
                        End If
                    End If

                Next
                ' The count restarts for each row st, so matches found for one row never carry
                ' over to the next.
                cmap = 0
            Next
            cmap = 0
            For st = 1 To MSF2.Rows - 2
                For j = 1 To MSF2.Rows - 2
                    If MSF2.TextMatrix(j, 1) <> "" And MSF2.TextMatrix(j, 2) <> "" Then

                        If MSF2.TextMatrix(st, 2) = MSF2.TextMatrix(j, 2) Then

                            cmap = cmap + 1
                        End If

                        If cmap > 1 Then
                            MsgBox("Item Can Not Be Duplicate In The MSF2 Grid", MsgBoxStyle.Information, MsgTitle)
                            MSF2.Row = j
                            MSF2.Col = 2
                            SetATextBox2()
                            Exit Sub
                        End If
                    End If

                Next
                cmap = 0
            Next

            ' An existing code means the record was loaded for editing, so the read code is passed
            ' to updateitem. An unknown code is treated as a new record.
            cmd = New SqlClient.SqlCommand("select cditem from MstItm where cditem=@cditem", cn)
            cmd.Parameters.AddWithValue("@cditem", txtcdequipment.Text)
            cn.Close()
            cn.Open()
            Dim dr As SqlClient.SqlDataReader
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read
                    ' GetInt64 expects CdItem to be a bigint column; the value is stored into the
                    ' string itm.
                    itm = dr.GetInt64(0)
                End While
                cn.Close()

                isrecexists = updateitem(itm)
            Else
                cn.Close()

                isrecexists = insertitem()
            End If

            If isrecexists Then
                newdata()
            End If
        Else
            MsgBox("Insert Name(Eng)", MsgBoxStyle.OkOnly, MsgTitle)
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes the 'MQP' header row and every MstEQPL line that has the
    ''' same code. The line delete runs even when the header delete matched no row.
    ''' </summary>
    Private Sub deletedata()
        cn.Close()
        Dim i1, i2 As Integer

        If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
            cmd = New SqlClient.SqlCommand("delete from MstItm where data='MQP' and cditem=@cditem", cn)
            cmd.Parameters.AddWithValue("@cditem", txtcdequipment.Text)
            cn.Close()
            cn.Open()
            i1 = cmd.ExecuteNonQuery()
            cn.Close()
            cmd = New SqlClient.SqlCommand("delete from MstEQPL where cditem=@cditem", cn)
            cmd.Parameters.AddWithValue("@cditem", txtcdequipment.Text)
            cn.Open()
            i2 = cmd.ExecuteNonQuery()
            ' The message and reset need only the MstItm delete to hit a row. Equipment saved
            ' without component lines is removed and the form is reset as well.
            If i1 <> 0 Then
                cn.Close()
                MsgBox("Record Deleted!", MsgBoxStyle.OkOnly, MsgTitle)
                newdata()
            Else
                cn.Close()
            End If
        End If
    End Sub


    Private Sub exitform()
        Close()
    End Sub
    ''' <summary>
    ''' Inserts the header and the lines of a new equipment record. The physical-display checkbox is
    ''' stored as the text "1" or "0". Nothing is written unless the user confirms and chkdupnme
    ''' finds the name unused in every MstItm row, whatever its Data. Unit is always 'NOS'.
    ''' </summary>
    Private Function insertitem() As Boolean
        Dim i, i1, i2, i3 As Integer
        insupd = "insert"
        Dim physical As String
        If chkphydis.Checked Then
            physical = 1
        Else
            physical = 0
        End If

        If MsgBox("Are You Sure Want To Insert", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then

            If chkdupnme() = True Then
                sql = "Insert into MstItm(CdItem,ItemNo,ItemNmE,Unit,SaleDesc,ItWeight,ItSize,Data, PhyDisp) Values(@CdItem,@ItemNo,@ItemNmE,'NOS',@SaleDesc,@ItWeight,@ItSize,'MQP',@PhyDisp)"
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
                cmd.Parameters.AddWithValue("@ItemNo", txtequipmentno.Text)
                cmd.Parameters.AddWithValue("@ItemNmE", txtname.Text)
                cmd.Parameters.AddWithValue("@SaleDesc", txtsaledesc.Text)
                cmd.Parameters.AddWithValue("@ItWeight", txtweight.Text)
                cmd.Parameters.AddWithValue("@ItSize", txtsize.Text)
                cmd.Parameters.AddWithValue("@PhyDisp", physical.ToString)
                cn.Close()
                cn.Open()
                i = cmd.ExecuteNonQuery()
                cn.Close()
                ' Lines are tagged by grid: RMI for MSF, DI for MSF1, PAK for MSF2. Rows without a
                ' part number in column 1 are skipped, and the loops run through the last grid
                ' row, as updateitem does. Columns 2 and 7 are not stored.
                For rw As Integer = 1 To MSF.Rows - 1
                    If MSF.TextMatrix(rw, 1) <> "" Then
                        sql = "insert into MstEQPL(CdItem,PartNo,Type,Unit,Qty,Amount,Data,ItemCode) Values(@CdItem,@PartNo,@Type,@Unit,@Qty,@Amount,'RMI',@ItemCode) "
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
                        cmd.Parameters.AddWithValue("@PartNo", MSF.TextMatrix(rw, 1))
                        cmd.Parameters.AddWithValue("@Type", MSF.TextMatrix(rw, 3))
                        cmd.Parameters.AddWithValue("@Unit", MSF.TextMatrix(rw, 4))
                        cmd.Parameters.AddWithValue("@Qty", MSF.TextMatrix(rw, 5))
                        cmd.Parameters.AddWithValue("@Amount", MSF.TextMatrix(rw, 6))
                        cmd.Parameters.AddWithValue("@ItemCode", MSF.TextMatrix(rw, 8))
                        cn.Close()
                        cn.Open()
                        i1 = cmd.ExecuteNonQuery()
                        cn.Close()
                    End If
                Next
                ' MSF1 lines also store column 9 as Type, and column 3 goes to CalculatingString.
                ' In MSF, column 3 is the Type instead.
                For rw As Integer = 1 To MSF1.Rows - 1
                    If MSF1.TextMatrix(rw, 1) <> "" Then
                        sql = "insert into MstEQPL(CdItem,PartNo,CalculatingString,Unit,Qty,Amount,Data,ItemCode,Type) Values(@CdItem,@PartNo,@CalculatingString,@Unit,@Qty,@Amount,'DI',@ItemCode,@Type) "
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
                        cmd.Parameters.AddWithValue("@PartNo", MSF1.TextMatrix(rw, 1))
                        cmd.Parameters.AddWithValue("@CalculatingString", MSF1.TextMatrix(rw, 3))
                        cmd.Parameters.AddWithValue("@Unit", MSF1.TextMatrix(rw, 4))
                        cmd.Parameters.AddWithValue("@Qty", MSF1.TextMatrix(rw, 5))
                        cmd.Parameters.AddWithValue("@Amount", MSF1.TextMatrix(rw, 6))
                        cmd.Parameters.AddWithValue("@ItemCode", MSF1.TextMatrix(rw, 8))
                        cmd.Parameters.AddWithValue("@Type", MSF1.TextMatrix(rw, 9))
                        cn.Close()
                        cn.Open()
                        i2 = cmd.ExecuteNonQuery()
                        cn.Close()
                    End If
                Next
                ' MSF2 lines store no Type. Column 3 goes to CalculatingString, as in MSF1.
                For rw As Integer = 1 To MSF2.Rows - 1
                    If MSF2.TextMatrix(rw, 1) <> "" Then
                        sql = "insert into MstEQPL(CdItem,PartNo,CalculatingString,Unit,Qty,Amount,Data,ItemCode) Values(@CdItem,@PartNo,@CalculatingString,@Unit,@Qty,@Amount,'PAK',@ItemCode) "
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
                        cmd.Parameters.AddWithValue("@PartNo", MSF2.TextMatrix(rw, 1))
                        cmd.Parameters.AddWithValue("@CalculatingString", MSF2.TextMatrix(rw, 3))
                        cmd.Parameters.AddWithValue("@Unit", MSF2.TextMatrix(rw, 4))
                        cmd.Parameters.AddWithValue("@Qty", MSF2.TextMatrix(rw, 5))
                        cmd.Parameters.AddWithValue("@Amount", MSF2.TextMatrix(rw, 6))
                        cmd.Parameters.AddWithValue("@ItemCode", MSF2.TextMatrix(rw, 8))
                        cn.Close()
                        cn.Open()
                        i3 = cmd.ExecuteNonQuery()
                        cn.Close()
                    End If
                Next
                ' The success message and form reset need just one of the inserts to have affected
                ' a row. Each counter holds only the result of the last insert for its grid.
                If i <> 0 Or i1 <> 0 Or i2 <> 0 Or i3 <> 0 Then
                    MsgBox("Data is Successful Inserted !!!", MsgBoxStyle.OkOnly, MsgTitle)
                    newdata()
                    fillgrid()
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Rewrites an existing record. The header row is updated in place. All of its MstEQPL lines
    ''' are then deleted and rebuilt from the three grids, so lines removed from a grid disappear
    ''' and no old line is kept twice. The parameter str is the code read from MstItm in savedata.
    ''' </summary>
    Private Function updateitem(ByVal str As String) As Boolean
        Dim ir, i, i1, i2, i3, i4 As Integer
        Dim namefree As Boolean
        insupd = "update"
        Dim phyDisp As String
        If chkphydis.Checked Then
            phyDisp = 1
        Else
            phyDisp = 0
        End If

        ' A count of 1 means the record already has this name, so the name is unchanged and needs
        ' no duplicate check. Any other count means the name was edited and must be unused
        ' elsewhere. That check runs before the confirmation prompt, so an "already exists"
        ' message can appear before the update question.
        cmd = New SqlClient.SqlCommand("select count(ItemNme) from MstItm where CdItem=@CdItem and ItemNme=@ItemNme", cn)
        cmd.Parameters.AddWithValue("@CdItem", "" & str)
        cmd.Parameters.AddWithValue("@ItemNme", txtname.Text)
        cn.Open()
        ir = cmd.ExecuteScalar
        cn.Close()
        If ir = 1 Then
            namefree = True
        Else
            namefree = chkdupnme()
        End If

        If MsgBox("Are You Sure Want To Update", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
            If namefree Then
                sql = "update MstItm set ItemNo=@ItemNo,ItemNmE=@ItemNmE,Unit='NOS',SaleDesc=@SaleDesc,ItWeight=@ItWeight,ItSize=@ItSize,PhyDisp=@PhyDisp where CdItem=@CdItem"
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNo", txtequipmentno.Text)
                cmd.Parameters.AddWithValue("@ItemNmE", txtname.Text)
                cmd.Parameters.AddWithValue("@SaleDesc", txtsaledesc.Text)
                cmd.Parameters.AddWithValue("@ItWeight", txtweight.Text)
                cmd.Parameters.AddWithValue("@ItSize", txtsize.Text)
                cmd.Parameters.AddWithValue("@PhyDisp", phyDisp.ToString)
                cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
                cn.Close()
                cn.Open()
                i = cmd.ExecuteNonQuery()
                cn.Close()
                ' The line rows are cleared before the inserts below. Without this step, every
                ' save would add the grid lines again next to the old ones.
                cmd = New SqlClient.SqlCommand("delete from MstEQPL where CdItem=@CdItem", cn)
                cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
                cn.Close()
                cn.Open()
                i4 = cmd.ExecuteNonQuery()
                cn.Close()
                For rw As Integer = 1 To MSF.Rows - 1
                    If MSF.TextMatrix(rw, 1) <> "" Then
                        sql = "insert into MstEQPL(CdItem,PartNo,Type,Unit,Qty,Amount,Data,ItemCode) Values(@CdItem,@PartNo,@Type,@Unit,@Qty,@Amount,'RMI',@ItemCode) "
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
                        cmd.Parameters.AddWithValue("@PartNo", MSF.TextMatrix(rw, 1))
                        cmd.Parameters.AddWithValue("@Type", MSF.TextMatrix(rw, 3))
                        cmd.Parameters.AddWithValue("@Unit", MSF.TextMatrix(rw, 4))
                        cmd.Parameters.AddWithValue("@Qty", MSF.TextMatrix(rw, 5))
                        cmd.Parameters.AddWithValue("@Amount", MSF.TextMatrix(rw, 6))
                        cmd.Parameters.AddWithValue("@ItemCode", MSF.TextMatrix(rw, 8))
                        cn.Close()
                        cn.Open()
                        i1 = cmd.ExecuteNonQuery()
                        cn.Close()
                    End If
                Next
                For rw As Integer = 1 To MSF1.Rows - 1
                    If MSF1.TextMatrix(rw, 1) <> "" Then
                        sql = "insert into MstEQPL(CdItem,PartNo,CalculatingString,Unit,Qty,Amount,Data,ItemCode,Type) Values(@CdItem,@PartNo,@CalculatingString,@Unit,@Qty,@Amount,'DI',@ItemCode,@Type) "
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
                        cmd.Parameters.AddWithValue("@PartNo", MSF1.TextMatrix(rw, 1))
                        cmd.Parameters.AddWithValue("@CalculatingString", MSF1.TextMatrix(rw, 3))
                        cmd.Parameters.AddWithValue("@Unit", MSF1.TextMatrix(rw, 4))
                        cmd.Parameters.AddWithValue("@Qty", MSF1.TextMatrix(rw, 5))
                        cmd.Parameters.AddWithValue("@Amount", MSF1.TextMatrix(rw, 6))
                        cmd.Parameters.AddWithValue("@ItemCode", MSF1.TextMatrix(rw, 8))
                        cmd.Parameters.AddWithValue("@Type", MSF1.TextMatrix(rw, 9))
                        cn.Close()
                        cn.Open()
                        i2 = cmd.ExecuteNonQuery()
                        cn.Close()
                    End If
                Next
                For rw As Integer = 1 To MSF2.Rows - 1
                    If MSF2.TextMatrix(rw, 1) <> "" Then
                        sql = "insert into MstEQPL(CdItem,PartNo,CalculatingString,Unit,Qty,Amount,Data,ItemCode) Values(@CdItem,@PartNo,@CalculatingString,@Unit,@Qty,@Amount,'PAK',@ItemCode) "
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
                        cmd.Parameters.AddWithValue("@PartNo", MSF2.TextMatrix(rw, 1))
                        cmd.Parameters.AddWithValue("@CalculatingString", MSF2.TextMatrix(rw, 3))
                        cmd.Parameters.AddWithValue("@Unit", MSF2.TextMatrix(rw, 4))
                        cmd.Parameters.AddWithValue("@Qty", MSF2.TextMatrix(rw, 5))
                        cmd.Parameters.AddWithValue("@Amount", MSF2.TextMatrix(rw, 6))
                        cmd.Parameters.AddWithValue("@ItemCode", MSF2.TextMatrix(rw, 8))
                        cn.Close()
                        cn.Open()
                        i3 = cmd.ExecuteNonQuery()
                        cn.Close()
                    End If
                Next
                ' As in insertitem, the reset only needs a single statement to have affected a
                ' row. The header update alone is usually enough.
                If i <> 0 Or i1 <> 0 Or i2 <> 0 Or i3 <> 0 Then
                    MsgBox("Data is Successful Updated !!!", MsgBoxStyle.OkOnly, MsgTitle)
                    newdata()
                    fillgrid()
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns True when no MstItm row has the name typed in txtname. If any row has it, a message
    ''' is shown, focus goes back to the name box and False is returned. cn is closed in both
    ''' branches, which also ends the open reader.
    ''' </summary>
    Private Function chkdupnme() As Boolean
        cmd = New SqlClient.SqlCommand("select ItemNme from MstItm where ItemNme=@ItemNme", cn)
        cmd.Parameters.AddWithValue("@ItemNme", txtname.Text)
        cn.Open()
        Dim dr As SqlClient.SqlDataReader
        dr = cmd.ExecuteReader
        If dr.Read Then
            cn.Close()
            MsgBox("Name(Eng) Alrady Exists", MsgBoxStyle.OkOnly, MsgTitle)
            txtname.Focus()
            Return (False)
        Else
            cn.Close()
            Return (True)
        End If
    End Function



    ''' <summary>
    ''' Shared by the name and sale-description boxes. Enter (character 13) is turned into a Tab, so
    ''' the Enter key moves to the next control.
    ''' </summary>
    Private Sub txtname_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress, txtsaledesc.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    ''' <summary>
    ''' These Enter and Leave handlers colour each text box with go_txt while it has focus and with
    ''' lo_txt after focus leaves.
    ''' </summary>
    Private Sub txtequipmentno_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtequipmentno.Enter
        txtequipmentno.BackColor = go_txt
    End Sub

    Private Sub txtequipmentno_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtequipmentno.Leave
        txtequipmentno.BackColor = lo_txt
    End Sub

    Private Sub txtname_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtname.Enter
        txtname.BackColor = go_txt
    End Sub

    Private Sub txtname_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtname.Leave
        txtname.BackColor = lo_txt
    End Sub


    Private Sub txtsaledesc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsaledesc.Enter
        txtsaledesc.BackColor = go_txt
    End Sub

    Private Sub txtsaledesc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsaledesc.Leave
        txtsaledesc.BackColor = lo_txt
    End Sub

    Private Sub txtweight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtweight.Enter
        txtweight.BackColor = go_txt
    End Sub

    Private Sub txtweight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtweight.Leave
        txtweight.BackColor = lo_txt
    End Sub

    Private Sub txtsize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsize.Enter
        txtsize.BackColor = go_txt
    End Sub

    Private Sub txtsize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsize.Leave
        txtsize.BackColor = lo_txt
    End Sub


    ''' <summary>
    ''' While chkdelete is unchecked, Enter opens the editor for the current column. Column 1 gets
    ''' the part-number editor, column 2 the item editor, and any other column the plain text
    ''' editor. While chkdelete is checked, the key is ignored here.
    ''' </summary>
    Private Sub MSF_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent
        If chkdelete.Checked = False Then
            If e.keyAscii = Keys.Enter Then

                If MSF.Col = 1 Then
                    SetATextBoxPNo()
                Else
                    If MSF.Col = 2 Then
                        SetATextBox()
                    Else
                        SetTextBox()
                    End If
                End If
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Col is set to 2 before branching, so a click always opens the item editor for column 2 of
    ''' the clicked row.
    ''' </summary>
    Private Sub MSF_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.ClickEvent
        MSF.Col = 2
        If chkdelete.Checked = False Then
            If MSF.Col = 1 Then
                SetATextBoxPNo()
            Else
                If MSF.Col = 2 Then
                    SetATextBox()
                Else
                    SetTextBox()
                End If
            End If

        Else

        End If
    End Sub
''' <summary>
''' Same as the MSF click: column 2 of the clicked row is selected first, so the MSF1 item editor is
''' the one that opens.
''' </summary>
Private Sub MSF1_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF1.ClickEvent
        MSF1.Col = 2
        If chkdelete.Checked = False Then
            If MSF1.Col = 1 Then
                SetATextBoxPNo1()
            Else
                If MSF1.Col = 2 Then
                    SetATextBox1()
                Else
                    SetTextBox1()
                End If
            End If
        Else

        End If
    End Sub
    ''' <summary>
    ''' Enter handling for MSF1 follows MSF. The editor is picked from the current column, and keys
    ''' are ignored while chkdelete is checked.
    ''' </summary>
    Private Sub MSF1_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF1.KeyPressEvent
        If chkdelete.Checked = False Then
            If e.keyAscii = Keys.Enter Then

                If MSF1.Col = 1 Then
                    SetATextBoxPNo1()
                Else
                    If MSF1.Col = 2 Then
                        SetATextBox1()
                    Else
                        SetTextBox1()
                    End If
                End If
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Unlike MSF and MSF1, a click here keeps the clicked column. Column 1, column 2 or any other
    ''' column each opens its own MSF2 editor.
    ''' </summary>
    Private Sub MSF2_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF2.ClickEvent
        If chkdelete.Checked = False Then
            If MSF2.Col = 1 Then
                SetATextBoxPNo2()
            Else
                If MSF2.Col = 2 Then
                    SetATextBox2()
                Else
                    SetTextBox2()
                End If
            End If
        Else
        End If
    End Sub


    ''' <summary>
    ''' Enter handling for MSF2 picks the editor from the current column, the same way the click
    ''' does. Keys are ignored while chkdelete is checked.
    ''' </summary>
    Private Sub MSF2_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF2.KeyPressEvent
        If chkdelete.Checked = False Then
            If e.keyAscii = Keys.Enter Then

                If MSF2.Col = 1 Then
                    SetATextBoxPNo2()
                Else
                    If MSF2.Col = 2 Then
                        SetATextBox2()
                    Else
                        SetTextBox2()
                    End If
                End If
            End If

        Else

        End If
    End Sub

End Class
End Namespace
