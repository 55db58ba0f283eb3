' Runs the keyboard-driven entry of an intimation against a MIN: each Enter key moves focus from
' the IR number to the IR date, the MIN number, the remarks, the intimation-by name and finally
' the save button. The date handler builds the picker query that lists MINs for the later MIN
' step, and the MIN handler checks the chosen "Series-Number" value, fills the header text boxes
' and loads detail rows into the MSF grid. All queries share the form-level cn, cmd and dr, so cn
' must already be built before any handler runs. Grid edits go through txtmsf, which limits column
' 16 against the received quantity in column 14.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_IR
    Inherits System.Windows.Forms.Form

    Private Sub txtirno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtirno.KeyPress
        ' The typed character is replaced by whatever character code onlynum returns for it,
        ' before the Enter test below sees it.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        ' Code 13 is the Enter key, which moves entry on to the date.
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The IR Date"
            mtbirdate.Focus()
        End If

    End Sub

    Private Sub mtbirdate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbirdate.KeyPress
        Dim strdate() As String
        If Asc(e.KeyChar) = 13 Then
            ' Masked text holding only the two separators counts as no date entered.
            If mtbirdate.Text.Trim = "/  /" Then
                MsgBox("Please Enter the Date", , MsgTitle)
                mtbirdate.Focus()
                Exit Sub
            End If
            If mtbirdate.Text.Trim <> "/  /" Then
                strdate = mtbirdate.Text.Split("/"c)
                ' The year part is compared as a string, which matches numeric order for
                ' four-digit years, e.g. "1999" passes while "1945" and "1900" are rejected.
                If strdate(2) <= "1945" Then
                    MsgBox("Enter the Year After 1945", , MsgTitle)
                    mtbirdate.Focus()
                    Exit Sub
                End If
            End If
            ' The picker control is kept in step with the typed date.
            dtpicker.Text = mtbirdate.Text
            gridtxtminno.TextBox1.Text = ""
            gridtxtminno.fieldnm = "Series"
            gridtxtminno.TabNm = "TrnMIN"
            ' Lists completed MINs of this branch dated on or before the IR date, with the month
            ' written as a name in the query date. MINs whose "Series-Number" key already appears
            ' in a completed intimation are left out. The display column joins series and number,
            ' e.g. series "A" and number 12 give "A-12", the form that the MIN handler later
            ' splits on "-".
            gridtxtminno.DbQuery = "SELECT Series + '-' + LTRIM(STR(CdMINNo)) AS CdMinNo,CDMINNO FROM DBO.TrnMIN where MINDt <= '" & VB6.Format(mtbirdate.Text, "dd/mmm/yyyy") & "' and  iseditdel='C' and trnmin.Branchno = '" & branchno & "' AND(TRNMIN.Series + '-'+ LTRIM(STR(TRNMIN.CdMINNo))) NOT IN (SELECT MINSERIES + '-' + LTRIM(STR(MINNo)) FROM TRNINTIMATION where Iseditdel='C' and trnintimation.branch = '" & branchno & "') ORDER BY Series, CdMinNo"
            LBMessage.Text = "Enter The MIN No. and Series"
            ' The branches below read datestate and lastdate after this call.
            IR_date_check()
            If lblmode.Text = "EDIT MODE" Then
                ' In edit mode, keeping the stored date forces state 2, so the record can go on to
                ' the MIN number whatever the check above set.
                If mtbirdate.Text = OriginalDate Then
                    datestate = 2

                End If

            End If

            ' States 2, 0 and any negative value let entry go on; any other value keeps focus on
            ' the date and reports lastdate.
            If datestate = 2 Then
                gridtxtminno.Focus()
            ElseIf datestate = 0 Then
                gridtxtminno.Focus()
            ElseIf datestate < 0 Then
                gridtxtminno.Focus()

            Else
                mtbirdate.Focus()
                MsgBox("Enter Date is Less Than '" & lastdate & "' Intimation Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)

            End If

        Else

        End If


    End Sub

    Private Sub gridtxtminno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtminno.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            If gridtxtminno.TextBox1.Text = "" Then
                MsgBox("Please Enter The MIN NO.", , MsgTitle)
                Exit Sub
            End If
            ''VALIDATION FOR MIN NO. FROM MIN TABLE
            cmd = New SqlCommand("SELECT Series + '-' + (Ltrim(str(CdMINNo))) as CdMinNo FROM TrnMIN where Series + '-' + (Ltrim(str(CdMINNo)))=@MinNo and  IsEditDel='C' and TrnMIN.Branchno=@BranchNo", cn)
            cmd.Parameters.AddWithValue("@MinNo", gridtxtminno.TextBox1.Text)
            ' An empty string is sent when branchno is Nothing.
            cmd.Parameters.AddWithValue("@BranchNo", If(branchno, ""))
            ' Closing first means the Open below does not fail when an earlier handler left cn
            ' open; closing an already closed SqlConnection does nothing.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            ' An unknown MIN clears the entry and stops before any fields are filled.
            If dr.Read = False Then
                cn.Close()
                MsgBox("Please Enter Valid MIN NO.", , MsgTitle)
                gridtxtminno.TextBox1.Text = ""

                Exit Sub
            End If

            cn.Close()

            Dim strarr() As String
            ' The text is split at "-" into series and number, e.g. "A-12" gives series "A" and
            ' number "12".
            strarr = Split(gridtxtminno.TextBox1.Text, "-")
            st1series = strarr(0)
            st2no = strarr(1)
            ''VALIDATION OF MIN No. IF INTIMATION ALREADY CREATED OR NOT
            cmd = New SqlCommand("select MinNo,Minseries from TrnIntimation where MinNo=@MinNo and Minseries=@MinSeries and IsEditDel='C' and branch=@BranchNo", cn)
            cmd.Parameters.AddWithValue("@MinNo", st2no)
            cmd.Parameters.AddWithValue("@MinSeries", st1series)
            cmd.Parameters.AddWithValue("@BranchNo", If(branchno, ""))
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = True Then
                MsgBox("Intimation Is Already Created of MIN No.=" & st2no & " and Series=" & st1series, , MsgTitle)
                cn.Close()
                Exit Sub

            Else
                cn.Close()
            End If

            Dim tempdate As Date
            ''FOR MIN FROM DATE
            cmd = New SqlCommand("SELECT dbo.TrnMIN.MINDt, dbo.TrnMIN.MINType, dbo.MstGen.Name, dbo.MstEmp.empnm, dbo.MstLedger.LedNmE, dbo.TrnMIN.BillNo, dbo.TrnMIN.BillDt,dbo.TrnMIN.ChlnNo, dbo.TrnMIN.ChlnDt, dbo.TrnMIN.Remks FROM dbo.TrnMIN INNER JOIN dbo.MstEmp ON dbo.TrnMIN.CdReceivedBy = dbo.MstEmp.empid INNER JOIN dbo.MstGen ON dbo.MstEmp.depid = dbo.MstGen.MstID INNER JOIN dbo.MstLedger ON dbo.TrnMIN.CdSupplier = dbo.MstLedger.CdLed WHERE dbo.MstGen.MstName = 'DEPARTMENT' and Series=@Series and CdMINNo=@MinNo AND dbo.TrnMIN.IsEditDel = 'C' and TrnMIN.Branchno=@BranchNo", cn)
            cmd.Parameters.AddWithValue("@Series", st1series)
            cmd.Parameters.AddWithValue("@MinNo", st2no)
            cmd.Parameters.AddWithValue("@BranchNo", If(branchno, ""))
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = True Then
                ' Convert.ToString turns DBNull into an empty string, so the IsDBNull test is what
                ' catches nulls. A value that is a single space is also treated as blank and
                ' clears the box.
                If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                    tempdate = dr.GetDateTime(0)
                    txtmindate.Text = VB6.Format(tempdate.Date, "dd/mm/yyyy")
                Else
                    txtmindate.Text = ""

                End If

                If Convert.ToString(dr.GetValue(1)) <> " " And dr.IsDBNull(1) = False Then
                    ' Only the codes P, D and G are mapped; any other code leaves txttype as it
                    ' was.
                    If dr.GetString(1) = "P" Then
                        txttype.Text = "Purchase Order"
                    ElseIf dr.GetString(1) = "D" Then
                        txttype.Text = "Direct"
                    ElseIf dr.GetString(1) = "G" Then
                        txttype.Text = "GatePass Return"
                    End If
                Else
                    txttype.Text = ""
                End If

                If Convert.ToString(dr.GetValue(2)) <> " " And dr.IsDBNull(2) = False Then
                    txtdept.Text = dr.GetString(2)
                Else
                    txtdept.Text = ""
                End If

                If Convert.ToString(dr.GetValue(3)) <> " " And dr.IsDBNull(3) = False Then
                    txtreceiveby.Text = dr.GetString(3)
                Else
                    txtreceiveby.Text = ""
                End If

                If Convert.ToString(dr.GetValue(4)) <> " " And dr.IsDBNull(4) = False Then
                    txtparty.Text = dr.GetString(4)
                Else
                    txtparty.Text = ""
                End If

                If Convert.ToString(dr.GetValue(5)) <> " " And dr.IsDBNull(5) = False Then
                    txtbillno.Text = dr.GetString(5)
                Else
                    txtbillno.Text = ""
                End If

                If Convert.ToString(dr.GetValue(6)) <> " " And dr.IsDBNull(6) = False Then
                    tempdate = dr.GetDateTime(6)
                    txtbilldate.Text = VB6.Format(tempdate.Date, "dd/mm/yyyy")
                Else
                    txtbilldate.Text = ""
                End If

                If Convert.ToString(dr.GetValue(7)) <> " " And dr.IsDBNull(7) = False Then
                    txtchlnno.Text = dr.GetString(7)
                Else
                    txtchlnno.Text = ""
                End If

                If Convert.ToString(dr.GetValue(8)) <> " " And dr.IsDBNull(8) = False Then
                    tempdate = dr.GetDateTime(8)
                    txtchlndate.Text = VB6.Format(tempdate.Date, "dd/mm/yyyy")
                Else
                    txtchlndate.Text = ""
                End If

                If Convert.ToString(dr.GetValue(9)) <> " " And dr.IsDBNull(9) = False Then
                    txtrmks.Text = dr.GetString(9)
                Else
                    txtrmks.Text = ""
                End If

            End If
            cn.Close()
            ' Cutting the grid to the header row and adding one back drops the rows of any earlier
            ' MIN, leaving one blank row to fill.
            MSF.Rows = 1
            MSF.Rows = 2
            ''FOR MIN DETAIL

            cmd = New SqlCommand("SELECT dbo.MstItm.ItemNmE, dbo.MstGen.Name AS UNIT, MstGen_1.Name AS LOCATION, dbo.TrnMINL.CdPONo, dbo.TrnMINL.POQty, dbo.TrnMINL.ChlnQty,dbo.TrnMINL.RecdQty, dbo.TrnMIN.Series, dbo.TrnMIN.CdMINNo FROM dbo.MstItm INNER JOIN dbo.TrnMINL ON dbo.MstItm.CdItem = dbo.TrnMINL.CdItem INNER JOIN dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN dbo.MstGen MstGen_1 ON dbo.TrnMINL.CdLocation = MstGen_1.MstID WHERE dbo.TrnMIN.Series = @Series AND dbo.TrnMIN.CdMINNo = @MinNo and TrnMIN.Branchno=@BranchNo AND dbo.MstGen.MstName = 'UNIT' AND MstGen_1.MstName = 'LOCATION' AND dbo.MstItm.Data = 'ITM' AND dbo.TrnMIN.IsEditDel = 'C' AND (dbo.TrnMINL.RecdQty <> 0) AND dbo.TrnMINL.UnitQty <> 0 ORDER BY dbo.TrnMINL.AutoNo", cn)
            cmd.Parameters.AddWithValue("@Series", st1series)
            cmd.Parameters.AddWithValue("@MinNo", st2no)
            cmd.Parameters.AddWithValue("@BranchNo", If(branchno, ""))
            cn.Open()
            dr = cmd.ExecuteReader
            Dim series As String
            Dim no As String 'No. For MIN NO
            While dr.Read
                ' Column 0 holds the row number; the fields go into the even columns 2 to 16.
                MSF.set_TextMatrix(MSF.Row, 0, MSF.Row)
                ' For item desc.
                If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                    Dim strItmNmE As String
                    strItmNmE = dr.GetString(0)
                    MSF.set_TextMatrix(MSF.Row, 2, strItmNmE)
                Else
                    ' For a blank value nothing is written, so the cell of the newly added row
                    ' stays empty.
                    Dim strItmNmE As String
                    strItmNmE = ""
                End If

                ' unit
                If Convert.ToString(dr.GetValue(1)) <> " " And dr.IsDBNull(1) = False Then
                    Dim strunit As String
                    strunit = dr.GetString(1)
                    MSF.set_TextMatrix(MSF.Row, 4, strunit)
                Else
                    Dim strunit As String
                    strunit = ""
                End If
                ' for Location
                If Convert.ToString(dr.GetValue(2)) <> " " And dr.IsDBNull(2) = False Then
                    Dim strlocation As String

                    strlocation = dr.GetString(2)
                    MSF.set_TextMatrix(MSF.Row, 6, strlocation)
                Else
                    Dim strlocation As String
                    strlocation = ""
                End If

                ' for PO NO.
                If Convert.ToString(dr.GetValue(3)) <> " " And dr.IsDBNull(3) = False Then
                    Dim strpono As String
                    strpono = dr.GetString(3)
                    MSF.set_TextMatrix(MSF.Row, 8, strpono)
                Else
                    Dim strpono As String
                    strpono = ""
                End If
                ' For P.O. Qty
                If Convert.ToString(dr.GetValue(4)) <> " " And dr.IsDBNull(4) = False Then
                    Dim strpoqty As String
                    ' The Double is stored through implicit conversion into the String variable
                    ' before it goes into the grid.
                    strpoqty = dr.GetDouble(4)
                    MSF.set_TextMatrix(MSF.Row, 10, strpoqty)
                Else
                    Dim strpoqty As String
                    strpoqty = ""
                End If
                ' For Chln. Qty
                If Convert.ToString(dr.GetValue(5)) <> " " And dr.IsDBNull(5) = False Then
                    Dim strchlnqty As String
                    strchlnqty = dr.GetDouble(5)
                    MSF.set_TextMatrix(MSF.Row, 12, strchlnqty)
                Else
                    Dim strchlnqty As String
                    strchlnqty = ""
                End If
                ' for rec. Qty
                If Convert.ToString(dr.GetValue(6)) <> " " And dr.IsDBNull(6) = False Then
                    Dim strrecqty As String
                    strrecqty = dr.GetDouble(6)
                    MSF.set_TextMatrix(MSF.Row, 14, strrecqty)
                Else
                    Dim strrecqty As String
                    strrecqty = ""
                End If
                ' Series
                If Convert.ToString(dr.GetValue(7)) <> " " And dr.IsDBNull(7) = False Then
                    series = dr.GetString(7)
                Else
                    series = ""
                End If
                ' No
                If Convert.ToString(dr.GetValue(8)) <> " " And dr.IsDBNull(8) = False Then
                    ' CdMINNo is read as a 64-bit integer and kept as text.
                    no = dr.GetInt64(8)
                Else
                    no = ""
                End If
                ' Str gives a positive number a leading space that LTrim removes, e.g. series "A"
                ' and no "12" give "A-12".
                MSF.set_TextMatrix(MSF.Row, 16, series & "-" & LTrim(Str(no)))

                ' A row is added after each fill and the cursor moves to it, so the grid always
                ' ends with one empty row.
                MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1
            End While
            cn.Close()
            LBMessage.Text = "Enter The Remarks"
            txtremark.Focus()

        Else
            Exit Sub
        End If

    End Sub

    Private Sub MSF_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.ClickEvent

    End Sub

    Private Sub txtmsf_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmsf.TextChanged
        ' Edits in column 16 are copied into the current cell at once and tested against the
        ' received quantity in column 14. For example, with 10 received, typing 12 is rejected.
        ' Clearing txtmsf fires this handler again with empty text, which empties the cell.
        If MSF.Col = 16 Then
            Dim recqty As Double
            MSF.Text = txtmsf.Text
            recqty = Val(MSF.get_TextMatrix(MSF.Row, 14))
            If MSF.get_TextMatrix(MSF.Row, 16) <> "" Then
                If MSF.get_TextMatrix(MSF.Row, 16) > recqty Then
                    MsgBox("You Can't Enter More Than Received Qty", , MsgTitle)
                    txtmsf.Text = ""
                    Exit Sub
                End If
            End If

        End If
    End Sub

    Private Sub MSF_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent


    End Sub

    Private Sub txtmsf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmsf.KeyPress
        Dim recqty As Double
        ' The typed character passes through onlynumber, which is also given txtmsf, before the
        ' Enter test.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtmsf))
        If Asc(e.KeyChar) = 13 Then
            MSF.Text = txtmsf.Text
            If MSF.Col = 16 Then
                ' Rows - 2 is the last filled row, since one empty row trails the data; Enter
                ' there hides the editor and moves on to the remarks.
                If MSF.Row = MSF.Rows - 2 Then
                    txtmsf.Visible = False
                    txtremark.Focus()

                    Exit Sub
                End If
                ' The text of the cell is converted to a number for the comparison with the
                ' received quantity.
                recqty = Val(MSF.get_TextMatrix(MSF.Row, 14))
                If MSF.get_TextMatrix(MSF.Row, 16) > recqty Then
                    MsgBox("You Can't Enter More Than Received Qty", , MsgTitle)
                    txtmsf.Text = ""

                    Exit Sub
                End If

                ' The grid grows when the cursor is on its final row, so the move down always has
                ' a row to land on.
                If MSF.Row = MSF.Rows - 1 Then
                    MSF.Rows = MSF.Rows + 1
                End If
                MSF.Row = MSF.Row + 1
                MSF.Col = 16


            End If
            ' Col is still 16 after the move, so SetTextBox is called for the next row whenever
            ' this branch ran to its end.
            If MSF.Col = 16 Then
                SetTextBox()
            End If
        End If
    End Sub

    Private Sub txtremark_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtremark.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Intimation By"
            gridtxtintimation.TextBox1.Focus()
        End If
    End Sub

    Private Sub gridtxtintimation_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtintimation.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            ' The name must match an active employee (Status 'Y') exactly, as typed.
            cmd = New SqlCommand("SELECT dbo.MstEmp.empnm FROM MstEmp Where MstEmp.Status='Y' and MstEmp.Empnm = @Empnm", cn)
            cmd.Parameters.AddWithValue("@Empnm", gridtxtintimation.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = True Then
                ' A valid name moves on to saving; otherwise focus stays on the name entry.
                btnsave1.Focus()
            Else
                MsgBox("Please Enter The Correct Intimation By", , MsgTitle)
                gridtxtintimation.TextBox1.Focus()
            End If
            cn.Close()
        Else
        End If
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

End Class
End Namespace
