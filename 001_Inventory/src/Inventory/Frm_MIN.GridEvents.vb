' Runs the item grid (MSF), the second grid (MSF1) and the tax grid (MSFTax) of the MIN form, and
' looks up values from MstProperty and MstItm. Clicks and Enter presses on a grid cell choose an
' overlay editor by column: SetATextBox, SetATextBoxloc, SetComboBox, SetTextBox or SetTextBox1.
' Each database lookup shares the form's cn, cmd and reader fields. It closes the connection,
' reopens it, reads and closes it again. The alternative-item check calls getCdItem first, then
' records the row in MSFRowId and shows the overlay through SetAltTxt.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_MIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills cmbcomd with the upper-cased ProValT of the MIN property whose name is check and whose
    ''' ProDsp is FT. The function's own return value stays "" on every path; only the combo
    ''' changes, and only when a row matches.
    ''' </summary>
    Function changecommidity(ByVal check As String) As String
        changecommidity = ""
        cmd = New SqlCommand("select ProValT from MstProperty where ProNm=@check and ProForm='MIN' and ProDsp='FT'", cn)
        cmd.Parameters.AddWithValue("@check", check)
        ' Closing first means Open never runs on a connection left open by an earlier call, since
        ' SqlConnection.Open throws when the connection is already open.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            cmbcomd.Text = dr.GetString(0).ToUpper
        End If
        cn.Close()
    End Function
    ''' <summary>
    ''' Returns the numeric ProValN of the MIN property with ProDsp LN as a string, or "" when no
    ''' row matches. GetDouble requires the column to come back as a float.
    ''' </summary>
    Function changecheck(ByVal check As String) As String
        changecheck = ""
        cmd = New SqlCommand("select ProValN from MstProperty where ProNm=@check and ProForm='MIN' and ProDsp='LN'", cn)
        cmd.Parameters.AddWithValue("@check", check)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            changecheck = CStr(dr.GetDouble(0))
        End If
        cn.Close()
    End Function
    ''' <summary>
    ''' Hides the r_id columns (the odd ones) of the item grid, and the discount and VAT columns 26
    ''' to 34 unless cbimtoimvat is ticked; the Enter walk skips the same columns.
    ''' </summary>
    Private Sub flx_Gr()
        ' Step 2 from 1 hides columns 1, 3, 5 and so on up to the last odd index below Cols.
        For c As Integer = 1 To MSF.Cols - 1 Step 2
            MSF.set_ColWidth(c, 0)
        Next
        For c As Integer = 26 To 34 Step 2
            ' The bound check skips any of columns 26, 28, 30, 32 and 34 that the grid does not
            ' have. Those it has get width 870 or 0, so re-running this after cbimtoimvat changes
            ' shows or hides them again.
            If c < MSF.Cols Then MSF.set_ColWidth(c, If(cbimtoimvat.Checked, 870, 0))
        Next
    End Sub
    Private Sub flx_Gr1()
        ' Columns 1 to 7 are hidden as well as the commented ones, so among columns 1 to 15 only
        ' the even ones below 14 stay visible.
        MSF1.set_ColWidth(1, 0)
        MSF1.set_ColWidth(3, 0)
        MSF1.set_ColWidth(5, 0)
        MSF1.set_ColWidth(7, 0)
        MSF1.set_ColWidth(9, 0) '-----Hide Office r_id
        MSF1.set_ColWidth(11, 0) '-----Hide Consignee r_id
        MSF1.set_ColWidth(13, 0) '-----Hide Mode of transport r_id
        MSF1.set_ColWidth(14, 0) '-----Hide Document no editable or not
        MSF1.set_ColWidth(15, 0) '-----Hide Document date editable or not
    End Sub

    Private Sub flx_Gr2()
        MSFTax.set_ColWidth(5, 0) '-----Hide Calculated value
        MSFTax.set_ColWidth(6, 0) '-----Hide Value on which tax is calculate
        MSFTax.set_ColWidth(7, 0) '-----Hide Tax r_id
        MSFTax.set_ColWidth(8, 0) '-----Hide Tax type r_id
        MSFTax.set_ColWidth(9, 0) '-----Hide Tax Category r_id
        MSFTax.set_ColWidth(10, 0) '-----Hide Percentage on which tax is calculate
    End Sub

    Private Sub MSF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.GotFocus
        ' fil_amt runs every time the item grid gains focus, not only after an edit.
        fil_amt()
    End Sub
    Private Sub MSF_KeyDownEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyDownEvent) Handles MSF.KeyDownEvent

        ' Rows can be deleted only for a Direct entry in insert mode, and only after the user
        ' confirms.
        If lblmode.Text = "INSERT MODE" And cmbtype.Text = "Direct" Then
            If e.keyCode = Windows.Forms.Keys.Delete Then
                If MsgBox("Delete This Row !.....", MsgBoxStyle.YesNo, Module1.MsgTitle) = MsgBoxResult.Yes Then
                    ' With just one data row, the grid is cut to its header row and grown back,
                    ' which leaves one empty row instead of removing the last one.
                    If MSF.Rows = 2 Then
                        MSF.Rows = 1
                        MSF.Rows = 2
                    Else
                        MSF.RemoveItem(MSF.Row)
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub MSF_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent
        If e.keyAscii = 13 Then
            If cmbtype.Text = "Purchase Order" Then
                ' Rows - 2 leaves the last grid row without an editor. For example, with Rows = 5,
                ' rows 1 to 3 get the editor and row 4 exits here.
                If MSF.Row <= MSF.Rows - 2 Then
                    Txtset.Visible = True
                    Txtset.Enabled = True
                Else
                    Txtset.Visible = False
                    Txtset.Enabled = False
                    Exit Sub
                End If
            End If

            If MSF.Col = 2 Or MSF.Col = 4 Then
                SetATextBox()
            ElseIf MSF.Col = 14 Then
                SetATextBoxloc()
            ElseIf MSF.Col = 6 Then
                SetComboBox()
            ElseIf MSF.Col = 22 Then
                ' When the flag c is set, Enter on column 22 moves to column 24 and edits that
                ' cell instead.
                If c = True Then
                    MSF.Row = MSF.Row
                    MSF.Col = 24
                    SetTextBox()
                Else
                    SetTextBox()
                End If
            Else
                SetTextBox()
            End If
        End If


    End Sub

    Private Sub MSF_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.ClickEvent
        Dim i As Integer
        If cmbtype.Text = "Purchase Order" And ChkAlt.Checked = True Then
            If MSFAltItm.Visible = True Then Exit Sub
            ' Rows whose column 52 holds "A" are not checked again for alternatives, and neither
            ' is any row while the alternative grid is showing.
            If MSF.get_TextMatrix(MSF.Row, 52).ToString = "A" Then Exit Sub
            ChkAltItem()
        Else
            If cmbtype.Text = "Gate Pass" Then
                ' For a Gate Pass, columns 2, 4, 10, 14, 46 and 50 all open the location text box,
                ' and the rest of the handler is skipped.
                If MSF.Col = 2 Or MSF.Col = 4 Or MSF.Col = 10 Or MSF.Col = 14 Or MSF.Col = 46 Or MSF.Col = 50 Then
                    SetATextBoxloc()
                    Exit Sub
                End If
            End If
            If cmbtype.Text = "Purchase Order" Then
                If MSF.Row <= MSF.Rows - 2 Then
                    Txtset.Enabled = True
                Else
                    Txtset.Visible = False
                    Txtset.Enabled = False
                    Exit Sub
                End If
            End If

            ' After the loop, v and x hold the clicked row + 1. On column 4, every pass overwrites
            ' them with i, so they end as Rows - 1. For example, with Rows = 6 and a click on row
            ' 2, the result is 3 on other columns and 5 on column 4. g becomes 1 whenever either
            ' case fires.
            For i = 1 To MSF.Rows - 1
                If MSF.Row = i Then
                    v = i + 1
                    x = i + 1
                    g = 1
                End If
                If MSF.Col = 4 Then
                    v = i
                    x = i
                    g = 1
                End If
            Next
            If MSF.Col = 2 Or MSF.Col = 4 Then
                lbldesc.Visible = True
                lbldesc.BringToFront()
                SetATextBox()
            ElseIf MSF.Col = 14 Then
                SetATextBoxloc()
            ElseIf MSF.Col = 6 Then
                SetComboBox()
            ElseIf MSF.Col = 10 Then
                SetATextBoxloc()
            Else
                ' These two If blocks run one after the other. A cell outside column 17 therefore
                ' reaches SetTextBox from both, and after the move from 22 to 24 the second block
                ' sees column 24.
                If MSF.Col = 22 Then
                    If c = True Then
                        MSF.Row = MSF.Row
                        MSF.Col = 24
                        SetTextBox()
                    Else
                        SetTextBox()
                    End If
                Else
                    SetTextBox()
                End If
                If MSF.Col = 17 Then
                    If c = True Then
                        MSF.Row = MSF.Row
                        MSF.Col = 24
                        SetTextBox()
                    Else
                        SetTextBox()
                    End If
                Else
                    SetTextBox()
                End If
            End If
            If cmbtype.Text = "Purchase Order" Or cmbtype.Text = "Gate Pass" Then
                Atxtset.Visible = False
            End If

        End If
    End Sub
    'To check Item is Alternative Item or Not
    Private Sub ChkAltItem()
        Dim lvalue As Integer = 0
        Dim AlValue As String = ""
        ' Turns the item name in column 4 into its CdItem, then finds the items whose
        ' AlternativeItem equals that code.
        AlValue = getCdItem(MSF.get_TextMatrix(MSF.Row, 4).ToString)
        Sql = "SELECT     ItemNmE, AlternativeItem FROM MstItm where AlternativeItem=@AlValue"
        cmd = New SqlClient.SqlCommand(Sql, cn)
        cmd.Parameters.AddWithValue("@AlValue", AlValue.ToString)
        cn.Close()
        cn.Open()
        dr1 = cmd.ExecuteReader
        If dr1.Read Then

            GridtxtAltItm.DbQuery = "select ItemNmE from mstitm where AlternativeItem='" & AlValue.ToString & "'"
            GridtxtAltItm.fieldnm = "ItemNmE"
            GridtxtAltItm.TabNm = "mstitm"
            GridtxtAltItm.CheckValue = True
            lvalue = 1
            ' ar counts the rows found to have alternatives, and MSFRowId(ar) remembers which grid
            ' row each one was.
            ar += 1
            MSFRowId(ar) = MSF.Row

        Else
            lvalue = 0
        End If
        dr1.Close()
        cn.Close()
        If lvalue = 1 Then
            PnlAltItm.Visible = True
            MSFAltItm.Visible = True
            ' On the remembered row, columns 20, 22 and 36 are zeroed, column 18 is copied into
            ' 46, and the item cell is shaded cyan.
            MSF.set_TextMatrix(MSFRowId(ar), 20, "0")
            MSF.set_TextMatrix(MSFRowId(ar), 22, "0")
            MSF.set_TextMatrix(MSFRowId(ar), 36, "0")
            MSF.set_TextMatrix(MSFRowId(ar), 46, MSF.get_TextMatrix(MSFRowId(ar), 18).ToString)
            MSF.Col = 4
            MSF.CellBackColor = Color.Cyan
            SetAltTxt()
        End If
    End Sub
    'To get ItemCode
    Private Function getCdItem(ByVal txtval As String) As String

        ' Returns CdItem as text, or "" when no item has that name. GetInt64 requires the column
        ' to be a bigint.
        cmd = New SqlClient.SqlCommand("select CdItem from MstItm where ItemNmE=@txtval", cn)
        cmd.Parameters.AddWithValue("@txtval", txtval)
        cn.Close()
        cn.Open()
        Dim dr1 As SqlDataReader
        dr1 = cmd.ExecuteReader
        If dr1.Read Then
            getCdItem = Convert.ToString(dr1.GetInt64(0))
        Else
            getCdItem = Convert.ToString("")
        End If
        cn.Close()
    End Function
    Private Sub SetAltTxt()
        ' The flex grid measures cells in twips. Dividing by 15 converts them to pixels at the
        ' usual 15 twips per pixel, so the text box sits over the current cell.
        GridtxtAltItm.Left = CInt(MSFAltItm.Left + MSFAltItm.CellLeft / 15)
        GridtxtAltItm.Top = CInt(MSFAltItm.Top + MSFAltItm.CellTop / 15)
        GridtxtAltItm.Height = CInt(MSFAltItm.CellHeight / 15)
        GridtxtAltItm.Width = CInt(MSFAltItm.CellWidth / 15)
        GridtxtAltItm.Visible = True
        GridtxtAltItm.Focus()
        GridtxtAltItm.TextBox1.Text = MSFAltItm.Text
        ' Home then Shift+End selects the whole copied text, so typing replaces it.
        SendKeys.Send("{Home}+{End}")
    End Sub
    Private Sub MSFTax_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSFTax.ClickEvent
        ' Blank tax rows, and rows whose column 7 is "15", are never editable.
        If MSFTax.get_TextMatrix(MSFTax.Row, 1) = "" Then Exit Sub
        If MSFTax.get_TextMatrix(MSFTax.Row, 7) = "15" Then Exit Sub
        ' When cbimtoimvat is clear, columns 3 and 4 are editable. When it is ticked, only column
        ' 3 is, except on rows whose column 7 is "2", "7" or "8".
        If cbimtoimvat.Checked = False Then
            If MSFTax.Col = 3 Or MSFTax.Col = 4 Then
                SetTextBox1()
            End If
        Else
            If MSFTax.Col = 3 Then
                If MSFTax.get_TextMatrix(MSFTax.Row, 7) = "2" Or MSFTax.get_TextMatrix(MSFTax.Row, 7) = "7" Or MSFTax.get_TextMatrix(MSFTax.Row, 7) = "8" Then
                Else
                    SetTextBox1()
                End If
            End If
        End If
    End Sub

    Private Sub MSFTax_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSFTax.KeyPressEvent
        If MSFTax.get_TextMatrix(MSFTax.Row, 1) = "" Then Exit Sub
        If MSFTax.get_TextMatrix(MSFTax.Row, 7) = "15" Then Exit Sub
        ' Unlike the click handler, the ticked branch here checks no column, so a key press edits
        ' through SetTextBox1 on any column of a permitted row.
        If cbimtoimvat.Checked = False Then
            If MSFTax.Col = 3 Or MSFTax.Col = 4 Then
                SetTextBox1()
            End If
        Else
            ' Checked, editing is refused when column 7 of the current tax row is "2", "7" or
            ' "8".
            If MSFTax.get_TextMatrix(MSFTax.Row, 7) = "2" Or MSFTax.get_TextMatrix(MSFTax.Row, 7) = "7" Or MSFTax.get_TextMatrix(MSFTax.Row, 7) = "8" Then
            Else
                SetTextBox1()
            End If
        End If
    End Sub


End Class
End Namespace
