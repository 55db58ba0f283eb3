' Handles the keyboard flow and lookups of a purchase entry form. Pressing Enter moves focus from
' one header field to the next. Party and unit names are checked against the MstLedger and MstGen
' tables, and the item grid MSF is stepped through column by column. The handlers share the fields
' cn, cmd, dr and sql, so each query closes cn before reopening it, whatever state an earlier
' handler left it in. Flex_Data fills the tax grid MSF1 with the commodity's tax rows in force at
' the bill date. It also records where certain named taxes sit in that grid.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_Purchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On Enter, the party name is checked against MstLedger. A CREDIT purchase needs an existing
    ''' ledger, and a missing name brings up a warning. A CASH purchase accepts an unknown name and
    ''' sends focus to txtadd1 so the address can be typed by hand. When the ledger exists, txtadd1
    ''' is filled with Address1, Address2, City, District and State joined by single spaces.
    ''' </summary>
    Private Sub GridtxtPartyNm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtPartyNm.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            If cmbtype.Text = "CREDIT" Then
                If GridtxtPartyNm.TextBox1.Text <> "" Then
                    ' This first query only checks that the ledger exists. The address is read by
                    ' a second query below.
                    sql = "SELECT MstLedger.LedNme FROM MstLedger where MstLedger.LedNme=@LedNme "
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@LedNme", GridtxtPartyNm.TextBox1.Text)
                    ' Closing first means Open never runs on a connection another handler left
                    ' open, which would throw.
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        Dim Lnm As String
                        ' The first reader is still attached to cn, so the connection is closed
                        ' before a second ExecuteReader runs on it.
                        cn.Close()
                        cmd = New SqlClient.SqlCommand("select Address1,Address2,City,District,State from MstLedger where LedNme=@LedNme", cn)
                        cmd.Parameters.AddWithValue("@LedNme", GridtxtPartyNm.TextBox1.Text)
                        cn.Open()
                        dr = cmd.ExecuteReader()
                        ' If no address row comes back here, control falls through to the Tab at
                        ' the end of the handler.
                        If dr.Read Then
                            ' A null column converts to "", which passes the first test, but
                            ' IsDBNull then rejects it. A value of exactly one space is also
                            ' skipped. For example, "12 Main", null, "Pune", " " and "MH" give "12
                            ' Main Pune MH".
                            If (Convert.ToString(dr.GetValue(0)) <> " ") And (dr.IsDBNull(0) = False) Then
                                Lnm = dr.GetString(0)
                            Else
                                ' When Address1 is skipped, Lnm starts empty, but later parts are
                                ' still prefixed with a space. So null, null and "Pune" give "
                                ' Pune".
                                Lnm = ""
                            End If
                            If (Convert.ToString(dr.GetValue(1)) <> " ") And (dr.IsDBNull(1) = False) Then
                                Lnm = Lnm & " " & dr.GetString(1)
                            Else
                                Lnm = Lnm & ""
                            End If
                            If (Convert.ToString(dr.GetValue(2)) <> " ") And (dr.IsDBNull(2) = False) Then
                                Lnm = Lnm & " " & dr.GetString(2)
                            Else
                                Lnm = Lnm & ""
                            End If
                            If (Convert.ToString(dr.GetValue(3)) <> " ") And (dr.IsDBNull(3) = False) Then
                                Lnm = Lnm & " " & dr.GetString(3)
                            Else
                                Lnm = Lnm & ""
                            End If
                            If (Convert.ToString(dr.GetValue(4)) <> " ") And (dr.IsDBNull(4) = False) Then
                                Lnm = Lnm & " " & dr.GetString(4)
                            Else
                                Lnm = Lnm & ""
                            End If
                            txtadd1.Text = Lnm
                            txtbook.Focus()
                            Exit Sub
                        End If
                    Else
                        MsgBox("Please Check The Party Name !!!", MsgBoxStyle.OkOnly, MsgTitle)
                        GridtxtPartyNm.Focus()
                        Exit Sub
                    End If
                Else
                    MsgBox("Please Enter The Party Name !!!", MsgBoxStyle.OkOnly, MsgTitle)
                    GridtxtPartyNm.Focus()
                    Exit Sub
                End If

            ElseIf cmbtype.Text = "CASH" Then
                ' Cleared first, so a cash party that has no ledger leaves an empty address box
                ' ready for typing.
                txtadd1.Text = ""
                If GridtxtPartyNm.TextBox1.Text <> "" Then
                    sql = "select LedNme from MstLedger where LedNme=@LedNme"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@LedNme", GridtxtPartyNm.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        Dim Lnm As String
                        cn.Close()
                        ' The control's height is reset to that of its inner text box before the
                        ' address lookup runs.
                        GridtxtPartyNm.Height = GridtxtPartyNm.TextBox1.Height
                        cmd = New SqlClient.SqlCommand("select Address1,Address2,City,District,State from MstLedger where LedNme=@LedNme", cn)
                        cmd.Parameters.AddWithValue("@LedNme", GridtxtPartyNm.TextBox1.Text)
                        cn.Open()
                        dr = cmd.ExecuteReader()
                        If dr.Read Then
                            If (Convert.ToString(dr.GetValue(0)) <> " ") And (dr.IsDBNull(0) = False) Then
                                Lnm = dr.GetString(0)
                            Else
                                Lnm = ""
                            End If
                            If (Convert.ToString(dr.GetValue(1)) <> " ") And (dr.IsDBNull(1) = False) Then
                                Lnm = Lnm & " " & dr.GetString(1)
                            Else
                                Lnm = Lnm & ""
                            End If
                            If (Convert.ToString(dr.GetValue(2)) <> " ") And (dr.IsDBNull(2) = False) Then
                                Lnm = Lnm & " " & dr.GetString(2)
                            Else
                                Lnm = Lnm & ""
                            End If
                            If (Convert.ToString(dr.GetValue(3)) <> " ") And (dr.IsDBNull(3) = False) Then
                                Lnm = Lnm & " " & dr.GetString(3)
                            Else
                                Lnm = Lnm & ""
                            End If
                            If (Convert.ToString(dr.GetValue(4)) <> " ") And (dr.IsDBNull(4) = False) Then
                                Lnm = Lnm & " " & dr.GetString(4)
                            Else
                                Lnm = Lnm & ""
                            End If
                            txtadd1.Text = Lnm
                            txtbook.Focus()
                            Exit Sub
                        End If
                    Else
                        ' An unknown cash party is not an error. Focus goes to the address box
                        ' instead of showing a message.
                        GridtxtPartyNm.Height = GridtxtPartyNm.TextBox1.Height
                        txtadd1.Focus()
                        Exit Sub
                    End If
                Else
                    MsgBox("Please Enter The Party Name !!!", MsgBoxStyle.OkOnly, MsgTitle)
                    GridtxtPartyNm.TextBox1.Focus()
                    Exit Sub
                End If
            End If

            ' Reached only when the type is neither CREDIT nor CASH, or when the address query
            ' returns no row.
            SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub cmbtype_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbtype.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtbillno.Focus()
        End If
    End Sub

    Private Sub txtorderno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtorderno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Each Enter here resets the purchase type to REGULAR before focus moves to the party
            ' name.
            cbpurchasetype.SelectedItem = "REGULAR"
            GridtxtPartyNm.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Enter here sends focus into the item grid at row 1, column 4, the column where the
    ''' unit-entry cycle below starts and wraps back to. The editor for that cell is then placed by
    ''' SetATextBox.
    ''' </summary>
    Private Sub GridtxtRegCol_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtRegCol.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            GridtxtRegCol.Height = GridtxtPartyNm.TextBox1.Height
            MSF.Focus()
            MSF.Row = 1
            MSF.Col = 4
            If Panel6.Visible = False Then
                g = 1
            End If
            v = 1
            SetATextBox()
        End If
    End Sub

    Private Sub cmbtype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbtype.SelectedIndexChanged
        ' The cash book selector and its label are shown only for CASH purchases.
        If cmbtype.Text = "CASH" Then
            cbcashbook.Visible = True
            lblcashbook.Visible = True
        Else
            cbcashbook.Visible = False
            lblcashbook.Visible = False

        End If
    End Sub

    Private Sub cmbunit_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbunit.GotFocus
        ' The combo starts from the current grid cell's text, so pressing Enter without a change
        ' writes back the same value.
        cmbunit.Text = MSF.Text
    End Sub

    ''' <summary>
    ''' On Enter, the typed unit must exist as a MstGen row with Mstname 'UNIT'. A valid value is
    ''' written into the current MSF cell and the cursor moves on. Columns go 4, 6, 8; from 8,
    ''' PESTISIDE jumps to 14 and other types call GridRota. Then 14 to 38 step by two, and 38 wraps
    ''' to column 4 of the next row.
    ''' </summary>
    Private Sub cmbunit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbunit.KeyPress
        If Asc(e.KeyChar) = 13 Then
            sql = "select Name from MstGen where Mstname='UNIT' and name=@UnitName"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@UnitName", cmbunit.Text)
            dr = cmd.ExecuteReader
            ' On an unknown unit, the message is shown and the cell and column stay unchanged. The
            ' open reader is cleared by the next handler's Close call.
            If dr.Read = False Then
                MsgBox("Invalid Unit Name , Unit Name Not In Database Check It Out The Unit Name !!!", MsgBoxStyle.OkOnly, MsgTitle)
                Exit Sub
            Else
                cn.Close()
                MSF.Text = cmbunit.Text
                If MSF.Col = 4 Then
                    MSF.Col = 6
                ElseIf MSF.Col = 6 Then
                    MSF.Col = 8
                ElseIf MSF.Col = 8 Then
                    ' For example, Enter in column 8 of a PESTISIDE purchase moves to column 14,
                    ' and SetTextBox then places the editor there.
                    If cbpurchasetype.Text = "REGULAR" Then
                        ' Both branches call GridRota, so cbimtoimvat makes no difference at this
                        ' point.
                        If cbimtoimvat.Checked = True Then
                            GridRota()
                        Else
                            GridRota()
                        End If
                    ElseIf cbpurchasetype.Text = "PESTISIDE" Then
                        MSF.Col = 14
                    Else
                        If cbimtoimvat.Checked = True Then
                            GridRota()
                        Else
                            GridRota()
                        End If
                    End If
                ElseIf MSF.Col = 14 Then
                    MSF.Col = 16
                ElseIf MSF.Col = 16 Then
                    MSF.Col = 18
                ElseIf MSF.Col = 18 Then
                    MSF.Col = 20
                ElseIf MSF.Col = 20 Then
                    MSF.Col = 22
                ElseIf MSF.Col = 22 Then
                    MSF.Col = 24
                ElseIf MSF.Col = 24 Then
                    MSF.Col = 26
                ElseIf MSF.Col = 26 Then
                    MSF.Col = 28
                ElseIf MSF.Col = 28 Then
                    MSF.Col = 30
                ElseIf MSF.Col = 30 Then
                    MSF.Col = 32
                ElseIf MSF.Col = 32 Then
                    MSF.Col = 34
                ElseIf MSF.Col = 34 Then
                    MSF.Col = 36
                ElseIf MSF.Col = 36 Then
                    MSF.Col = 38
                ElseIf MSF.Col = 38 Then
                    ' On the last row the grid gains a row first. With Rows = 5 and Row = 4, the
                    ' grid becomes Rows = 6, Row = 5, Col = 4.
                    If MSF.Row = MSF.Rows - 1 Then
                        MSF.Rows = MSF.Rows + 1
                    End If
                    MSF.Row = MSF.Row + 1
                    MSF.Col = 4
                End If

                ' The editor is chosen from the column finally reached, including any column
                ' GridRota left. Column 4 gets SetATextBox, column 8 gets the combo, and every
                ' other column gets SetTextBox.
                If MSF.Col = 4 Then
                    SetATextBox()
                ElseIf MSF.Col = 8 Then
                    Call SetComboBox()
                Else
                    SetTextBox()
                End If
            End If
        End If
    End Sub

    Private Sub cmbunit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbunit.Leave
        ' Hiding the combo on leave leaves only the grid cell visible once focus moves elsewhere.
        cmbunit.Visible = False
    End Sub

    Private Sub chkinvno_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkinvno.CheckedChanged

        ' When the invoice filter is switched off, the box is disabled and emptied.
        If chkinvno.Checked = True Then
            txtinvoiceno.Enabled = True
            txtinvoiceno.Focus()
        Else
            txtinvoiceno.Enabled = False
            txtinvoiceno.Text = ""
        End If
    End Sub

    Private Sub chkparty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkparty.CheckedChanged
        ' The party filter follows the same pattern and also resets the control's height to its
        ' inner text box.
        If chkparty.Checked = True Then
            Gridtxtparty.Enabled = True
            Gridtxtparty.TextBox1.Focus()
        Else
            Gridtxtparty.Enabled = False
            Gridtxtparty.TextBox1.Text = ""
            Gridtxtparty.Height = Gridtxtparty.TextBox1.Height
        End If
    End Sub
    Private Sub chkdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdate.CheckedChanged

        ' The date filter state is written to the INI file at sPath, section DateWise, key
        ' Pur_CHDate, as "True" or "False".
        If chkdate.Checked = True Then
            dtpfrom.Enabled = True
            dtpto.Enabled = True
            dtpfrom.Focus()
            Call INIWrite(sPath, "DateWise", "Pur_CHDate", "True")
        Else
            dtpfrom.Enabled = False
            dtpto.Enabled = False
            Call INIWrite(sPath, "DateWise", "Pur_CHDate", "False")
        End If
    End Sub

    ''' <summary>
    ''' Enter in the invoice number box or the to-date picker jumps straight to the Find button.
    ''' </summary>
    Private Sub txtinvoiceno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtinvoiceno.KeyPress, dtpto.KeyPress

        If Asc(e.KeyChar) = 13 Then
            btnfind.Focus()
        End If
    End Sub

    Private Sub Gridtxtparty_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtparty.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            btnfind.Focus()
        End If
    End Sub
    Private Sub cbcashbook_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbcashbook.KeyPress
        If Asc(e.KeyChar) = 13 Then

            txtother2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' One shared handler turns Enter into Tab for these header controls. Focus then follows the
    ''' form's tab order.
    ''' </summary>
    Private Sub txtchallanno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtchallanno.KeyPress, txtassval.KeyPress, txtrndoff.KeyPress, txtnetamt.KeyPress, txttotvat.KeyPress, cmbbilltype.KeyPress, txtamt.KeyPress, txtbook.KeyPress, txtadd1.KeyPress, txtcode.KeyPress, chkinttran.KeyPress, txttrans.KeyPress, dtpbilldt.KeyPress, chkdate.KeyPress, chkparty.KeyPress, chkinvno.KeyPress, dtpfrom.KeyPress, cbimtoimvat.KeyPress, ChkVatAmt.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    ''' <summary>
    ''' On a double click, the search result row's cell 0 (CdNo) and cell 4 (bno) are taken and the
    ''' journal fields are cleared. Unless CdNo is 0, the purchase is loaded with FillBuildData and
    ''' the search filters are reset.
    ''' </summary>
    Private Sub DGV_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseDoubleClick
        Dim s As String

        s = CStr(DGV.CurrentRow.Index)
        ' The row index passes through Int16, so an index above 32767 raises an OverflowException.
        s = Convert.ToString(Convert.ToInt16(s))
        CdNo = DGV.Rows(s).Cells(0).Value

        bno = DGV.Rows(s).Cells(4).Value
        gridtxtJVAc.TextBox1.Text = ""
        txtJVRemark.Text = ""
        ' A CdNo of 0 loads nothing, but the journal fields above have already been cleared.
        If CdNo = 0 Then
            Exit Sub
        Else
            FillBuildData(CdNo)
            Gridtxtparty.TextBox1.Text = ""
            txtinvoiceno.Text = ""
            chkinvno.Checked = False
            chkparty.Checked = False
        End If

    End Sub

    Private Sub cmbcomd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbcomd.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' After the commodity, focus skips the address box when an address is already present.
            If txtadd1.Text = "" Then
                txtadd1.Focus()
            Else
                txtbook.Focus()
            End If
        End If

    End Sub

    Private Sub txtother2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtother2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            GridtxtRegCol.Focus()
        End If

    End Sub

    ''' <summary>
    ''' The tax grid MSF1 is rebuilt for the selected commodity. First the commodity's mstid is
    ''' found in MstGen. Then the latest MstComTax entry with an effective date on or before the
    ''' bill date is chosen, and its MstTaxFeild rows are loaded in DOrder. Each row's position is
    ''' recorded for VAT, AVAT, cash discount and scheme discount, and Tax_Calc runs once for each
    ''' row.
    ''' </summary>
    Private Sub Flex_Data()
        cn1 = cn
        ' Setting Rows to 1 and then to 2 drops any earlier rows and leaves one data row. If the
        ' commodity is not found, the method returns with the grid in this state.
        MSF1.Rows = 1
        MSF1.Rows = 2

        Dim CmdId As Integer
        Dim Sq As String
        cmd = New SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @ComdName Order by Mstid ", cn)
        cmd.Parameters.AddWithValue("@ComdName", cmbcomd.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            CmdId = dr.GetInt32(0)
        Else
            Exit Sub
        End If
        cn.Close()

        Dim dp As String
        ' "/  /" is the picker's text when no date is set. dp is then empty instead of being
        ' parsed.
        If dtpbilldt.Text.Trim = "/  /" Then
            dp = ""
        Else
            dp = Format(Convert.ToDateTime(dtpbilldt.Text), "dd/MMM/yyyy")
        End If
        Sq = " SELECT MstTaxFeild.*, MstTaxFeildM.TaxName1 AS tname,MstTaxFeildM.Taxper1 AS ReportString " & _
             " FROM MstTaxFeild INNER JOIN MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno " & _
             " WHERE MstTaxFeild.EntNo =  (SELECT TOP 1 Entno FROM MstComTax WHERE Mstid = '" & CmdId & "' " & _
             " AND Effdt <= '" & dp & "' ORDER BY EffDt DESC )  ORDER BY MstTaxFeild.DOrder "

        cmd = New SqlClient.SqlCommand(Sq, cn)
        cn.Open()
        dr = cmd.ExecuteReader()
        Dim str As String
        Dim j As Integer
        Dim b As Double
        Dim b1 As Byte
        j = 0
        MSF1.Rows = 1
        MSF1.Rows = 2
        While dr.Read
            ' The serial number is the current row count minus one, so the first tax row shows 1
            ' while Rows is 2.
            str = (MSF1.Rows - 1)

            MSF1.TextMatrix(MSF1.Row, 0) = str.ToString

            str = If(dr.IsDBNull(10) = True, "", dr.GetString(10))
            MSF1.TextMatrix(MSF1.Row, 1) = str.ToString

            ' A null sign defaults to "+", and a null rate defaults to 0.
            str = If(dr.IsDBNull(3) = True, "+", dr.GetString(3))
            MSF1.TextMatrix(MSF1.Row, 2) = str.ToString
            b = If(dr.IsDBNull(4) = True, "0.00", Format(dr.GetDouble(4), "0.00"))

            MSF1.TextMatrix(MSF1.Row, 3) = b.ToString

            str = ""
            MSF1.TextMatrix(MSF1.Row, 4) = str.ToString

            str = If(dr.IsDBNull(5) = True, "", dr.GetString(5))
            MSF1.TextMatrix(MSF1.Row, 5) = str.ToString

            ' Grid columns 6, 7 and 8 take result columns 7, 6 and 9 in that order. A null leaves
            ' the cell blank instead of showing 0.
            b1 = If(dr.IsDBNull(7) = True, CByte(0), dr.GetByte(7))
            MSF1.TextMatrix(MSF1.Row, 6) = If(dr.IsDBNull(7) = True, "", b1.ToString)

            b1 = If(dr.IsDBNull(6) = True, CByte(0), dr.GetByte(6))
            MSF1.TextMatrix(MSF1.Row, 7) = If(dr.IsDBNull(6) = True, "", b1.ToString)

            b1 = If(dr.IsDBNull(9) = True, CByte(0), dr.GetByte(9))
            MSF1.TextMatrix(MSF1.Row, 8) = If(dr.IsDBNull(9) = True, "", b1.ToString)

            ' The tax name in column 11 is compared in upper case, so "Vat" also matches. A later
            ' row with the same name overwrites the stored position. A name that matches no row
            ' leaves that position field unchanged.
            If (dr.GetString(11).ToUpper = "VAT") Then
                vatrow = MSF1.Row
            End If

            If (dr.GetString(11).ToUpper = "AVAT") Then
                avatrow = MSF1.Row
            End If

            If (dr.GetString(11).ToUpper = "CASH DISCOUNT") Then
                cashrow = MSF1.Row
            End If
            If (dr.GetString(11).ToUpper = "SKIM DISC") Then
                skimrow = MSF1.Row
            End If
            ' Tax_Calc runs after the row is filled, while MSF1.Row still points at that row.
            Tax_Calc()
            ' A blank row is appended before advancing, so one surplus row always remains after
            ' the loop.
            MSF1.Rows = MSF1.Rows + 1
            MSF1.Row = MSF1.Row + 1
        End While

        cn.Close()

        ' The surplus row is removed, and the last tax row is highlighted. For three tax rows,
        ' Rows grows from 2 to 5, drops to 4, and Row becomes 3. With no tax rows, Rows becomes 1
        ' and Row 0.
        MSF1.Rows = MSF1.Rows - 1
        MSF1.Row = MSF1.Rows - 1
        MSF1.Col = 1
        MSF1.CellBackColor = Color.LightSkyBlue
        MSF1.Col = 2
        MSF1.CellBackColor = Color.LightSkyBlue
        MSF1.Col = 3
        MSF1.CellBackColor = Color.LightSkyBlue
        MSF1.Col = 4
        MSF1.CellBackColor = Color.LightSkyBlue
        MSF1.Visible = True

    End Sub
End Class
End Namespace
