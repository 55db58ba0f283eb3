' Validates and saves the indent entry form when its save button is clicked. It first rejects a
' closed month, then walks every grid row checking item selection, approve and indent quantities,
' and a running amount against the department budget. It then checks the date period, user rights,
' the header fields, and the indent-by employee and department against the master tables. In
' insert mode it either approves an existing indent (after date and purchase-order checks) or
' reserves a new entry number in tempdb and calls insertproc. In edit mode it blocks approved or
' PO-linked indents before calling updateproc1 or updateproc. Each failed check shows a message,
' moves focus to the offending cell or field and leaves the handler.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_Indent
    Inherits System.Windows.Forms.Form


    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        Dim n As Integer, tempDate As DateTime
        Dim strDate As String
        Dim amt As Double = 0, indqty As Double = 0
        Dim rcnt As Integer
        Dim strchqdt As DateTime

        ' Checked first, so a closed month stops both inserts and updates before any grid row is
        ' looked at.
        If ChkMonthEnd("INDENT", dtpicker.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        End If

        ' Row 0 is never checked. Each remaining row runs every check in turn, and the first
        ' failure exits the whole handler. A row whose column 2 and item-name column are both
        ' empty counts as blank and passes the item and quantity checks.
        For n = 1 To MSF.Rows - 1
            ' Column 22 must hold a positive value on any non-blank row. Val returns 0 for text
            ' that is not numeric, so such text also fails. Example: item code "A1" with column 22
            ' "0" shows the message.
            If IsDBNull(MSF.TextMatrix(n, 22)) = False AndAlso Val(MSF.TextMatrix(n, 22)) <= 0 AndAlso Not (MSF.TextMatrix(n, 2).ToString = "" AndAlso MSF.TextMatrix(n, FillColumn.ItemNameForGrid).ToString = "") Then
                MsgBox("Item Not Selected Properly ")
                MSF.Row = n
                ' Focus returns to either the code column or the item-name column, depending on
                ' which lookup radio button is selected.
                If rbitemcode.Checked = True Then
                    MSF.Col = 2
                    griditemcode.TextBox1.Visible = True
                    txtmsfindent.Visible = False
                    dtpmsf.Visible = False
                    SetATextBox()
                Else
                    MSF.Col = FillColumn.ItemNameForGrid
                    griditemname.TextBox1.Visible = True
                    txtmsfindent.Visible = False
                    dtpmsf.Visible = False
                    SetATextBox1()
                End If
                Exit Sub
            End If

            ' Applies only when the title is exactly "Approve Indent": a row with an indent
            ' quantity in column 13 must also have column 16 filled.
            If IsDBNull(MSF.TextMatrix(n, 13)) = False AndAlso MSF.TextMatrix(n, 13) <> "" Then
                If MSF.TextMatrix(n, 16) = "" Then
                    If lbltitle.Text = "Approve Indent" Then
                        MsgBox("Approve Quantity Blank Not Allow ")
                        MSF.Row = n
                        MSF.Col = 16
                        SetTextBox()
                        Exit Sub
                    End If
                End If
            End If

            ' A row with a blank column 13 leaves indqty at 0.
            indqty = 0
            If IsDBNull(MSF.TextMatrix(n, 13)) = False AndAlso MSF.TextMatrix(n, 13) <> "" Then
                ' With Option Strict Off, the cell text is converted implicitly to Double, so
                ' non-numeric text raises an InvalidCastException here.
                indqty = MSF.TextMatrix(n, 13)
            End If

            ' Uses the same blank-row exemption as column 22, so a row with an item but a zero or
            ' blank quantity stops the save.
            If indqty = 0 AndAlso Not (MSF.TextMatrix(n, 2).ToString = "" AndAlso MSF.TextMatrix(n, FillColumn.ItemNameForGrid).ToString = "") Then

                MsgBox("Enter Indent Quantity", MsgBoxStyle.Critical)

                MSF.Row = n
                MSF.Col = 13
                SetTextBox()
                Exit Sub
            End If

            ' amt is never reset inside the loop, so the budget check on row n sees the sum of
            ' column 15 over rows 1 to n. Example: 400 on row 1 and 700 on row 2 means 1100 is
            ' checked at row 2.
            If IsDBNull(MSF.TextMatrix(n, 15)) = False And MSF.TextMatrix(n, 15) <> "" Then
                amt = amt + MSF.TextMatrix(n, 15)
            End If

            ' The budget check runs only when Budget001 is 1 and the running total is positive.
            ' Any positive ChkBud result stops the save, but only a result of 1 shows a message;
            ' other positive values exit silently with focus on column 13.
            If amt > 0 Then
                If Budget001 = 1 Then
                    ChkBud_Val = ChkBud(amt)

                    If ChkBud_Val > 0 Then
                        If ChkBud_Val = 1 Then
                            MsgBox("You can not enter Total Amount more than that Department of Issue Budget", MsgBoxStyle.Critical)
                        End If
                        MSF.Row = n
                        MSF.Col = 13
                        SetTextBox()
                        Exit Sub
                    End If
                End If
            End If

        Next


        tempDate = CDate(dtpicker.Text)

        ' The account-period check is skipped when the close-indent box is checked. Otherwise a
        ' date equal to stdate or enddate still passes, because only strictly earlier or later
        ' dates are refused.
        If chkcloseindent.Checked = True Then
        Else
            If tempDate < stdate Then
                MsgBox("Indent Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
                dtpicker.Focus()
                Exit Sub
            End If

            If tempDate > enddate Then
                MsgBox("Indent Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
                dtpicker.Focus()
                Exit Sub
            End If
        End If


        ' The button's enabled state comes from the Add right in insert mode and the Edit right
        ' otherwise. A zero right disables it, and the form is reset through clear, codegenerate,
        ' incrindentno and fillseries before leaving.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        If btnsave1.Enabled = False Then
            Call clear()
            Call codegenerate()
            Call incrindentno()
            Call fillseries()
        End If

        If btnsave1.Enabled = False Then Exit Sub

        ' Only the first empty header field is reported. All saving lives in the final Else, so
        ' none of these branches writes anything.
        If gridtxtseries.TextBox1.Text = "" Then
            MsgBox("Enter The Series", 0, MsgTitle)
            gridtxtseries.TextBox1.Focus()
        ElseIf txtindentno.Text = "" Then
            MsgBox("Enter The Indent No", 0, MsgTitle)
            txtindentno.Focus()
        ElseIf gridtxtdepartment.TextBox1.Text = "" Then
            MsgBox("Enter The Department Name", 0, MsgTitle)
            gridtxtdepartment.TextBox1.Focus()
        ElseIf gridtxtindentby.TextBox1.Text = "" Then
            MsgBox("Enter The Indent By", 0, MsgTitle)
            gridtxtindentby.TextBox1.Focus()
        Else

            If rbitemcode.Checked = True Then
                ' A grid of two rows or fewer counts as having no items entered. The prompt and
                ' focus follow whichever lookup mode is selected.
                If MSF.Rows <= 2 Then
                    MsgBox("Please Enter The Item Code", 0, MsgTitle)
                    MSF.Col = 2
                    MSF.Row = 1
                    SetATextBox()
                    Exit Sub
                End If
            End If
            If rbitemname.Checked = True Then
                If MSF.Rows <= 2 Then
                    MsgBox("Please Enter The Item Name", 0, MsgTitle)
                    MSF.Col = FillColumn.ItemNameForGrid
                    MSF.Row = 1
                    SetATextBox1()
                    Exit Sub
                End If
            End If

            cn.Close()

            ' In approve mode the indent-by name only has to match an active employee (Status
            ' 'Y'). Otherwise the employee must also belong to the entered department, joined
            ' through the DEPARTMENT rows of MstGen.
            If lbltitle.Text = "Approve Indent" Then
                cmd1 = New SqlCommand("SELECT dbo.MstEmp.empnm FROM dbo.MstEmp WHERE MstEmp.Status='Y' and empnm = @empnm", cn)
                cmd1.Parameters.AddWithValue("@empnm", gridtxtindentby.TextBox1.Text)
            Else
                cmd1 = New SqlCommand("SELECT dbo.MstEmp.empnm FROM dbo.MstGen INNER JOIN dbo.MstEmp ON dbo.MstGen.MstID = dbo.MstEmp.depid WHERE MstEmp.Status='Y' And dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.MstGen.Name = @depname and empnm = @empnm", cn)
                cmd1.Parameters.AddWithValue("@depname", gridtxtdepartment.TextBox1.Text)
                cmd1.Parameters.AddWithValue("@empnm", gridtxtindentby.TextBox1.Text)
            End If

            cn.Open()
            dr = cmd1.ExecuteReader
            ' With no match, the indent-by field is cleared and its lookup is reopened. The
            ' department check below runs only after the employee passes.
            If dr.Read = False Then
                cn.Close()
                MsgBox("Please Enter The Correct Indent By", 0, MsgTitle)
                gridtxtindentby.TextBox1.Text = ""
                gridtxtindentby.TextBox1.Focus()
                gridtxtindentby.gridvis()
                Exit Sub
            Else
                cn.Close()
                ' The department test is a LIKE prefix match. Example: "ST" passes when any
                ' department name starts with ST, and the name 'NONE' never matches.
                cmd1 = New SqlCommand("select DISTINCT name from mstgen where mstname='DEPARTMENT' and name like @depname + '%' and name<>'NONE'", cn)
                cmd1.Parameters.AddWithValue("@depname", gridtxtdepartment.TextBox1.Text)
                cn.Open()
                dr = cmd1.ExecuteReader
                If dr.Read = False Then
                    cn.Close()
                    MsgBox("Please Enter The Correct Department", 0, MsgTitle)
                    gridtxtdepartment.TextBox1.Text = ""
                    gridtxtdepartment.TextBox1.Focus()
                    gridtxtdepartment.gridvis()
                    Exit Sub
                Else
                    cn.Close()
                    ' Runs only for new indents outside approval. indent_date_check sets
                    ' datestate: 2 does nothing, while 0 or a negative value moves focus but lets
                    ' the save continue. Any other value stops the save with a message naming
                    ' lastinddate.
                    If lblmode.Text = "INSERT MODE" And lbltitle.Text.ToUpper <> "APPROVE INDENT" Then
                        Call indent_date_check()
                        If datestate = 2 Then
                        ElseIf datestate = 0 Then
                            If IsIndentHead = True Then
                                cmbIndentHead.Focus()
                            Else
                                griditemname.Focus()
                            End If

                        ElseIf datestate < 0 Then
                            If IsIndentHead = True Then
                                cmbIndentHead.Focus()
                            Else
                                griditemname.Focus()
                            End If
                        Else
                            dtpicker.Focus()
                            MsgBox("Enter Date is Less Than '" & lastinddate & "' Indent Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
                            Exit Sub
                        End If
                    End If
                    If lblmode.Text = "INSERT MODE" Then

                        If MsgBox("Are U Sure Want To Insert", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                            ' The approved date must be on or after the stored IndDate. Both dates
                            ' are reformatted as dd/MM/yyyy and compared by their Date part, so
                            ' the time of day is ignored. Example: indent dated 10/03 and approval
                            ' dated 09/03 is refused.
                            If lbltitle.Text = "Approve Indent" Then
                                cmd1 = New SqlCommand("select IndDate from TrnIndent where EntNo=@entno and Branchno=@branchno", cn)
                                cmd1.Parameters.AddWithValue("@entno", txtcodeno.Text)
                                cmd1.Parameters.AddWithValue("@branchno", If(branchno, ""))
                                cn.Close()
                                cn.Open()
                                dr = cmd1.ExecuteReader
                                If dr.Read = True Then
                                    If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                                        strchqdt = dr.GetDateTime(0)
                                        strDate = VB6.Format(strchqdt.Date, "dd/MM/yyyy")
                                        Dim chqdt As String = VB6.Format(dtpickerapproveddt.Text, "dd/MM/yyyy")
                                        Dim tempconpdt As DateTime = Convert.ToDateTime(chqdt)
                                        Dim tempchqdt As DateTime = Convert.ToDateTime(strDate)
                                        If tempconpdt.Date >= tempchqdt.Date Then
                                        Else
                                            cn.Close()
                                            MsgBox("You Can't Enter Approved Date Less Than Indent Date", MsgBoxStyle.OkOnly, MsgTitle)
                                            dtpickerapproveddt.Focus()
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            End If
                            cn.Close()
                            ' On approval the CloseIndent flag is written first. 'Y' clears the
                            ' form and ends without calling insertproc, while 'N' carries on to
                            ' the purchase-order check.
                            If lbltitle.Text = "Approve Indent" Then
                                If lblmode.Text.ToUpper = "INSERT MODE" Then
                                    If chkcloseindent.Checked = True Then
                                        sql = "update TrnIndent set CloseIndent='Y' where EntNo='" & Replace(txtcodeno.Text, "'", "''") & "'"
                                        cn1.Execute(sql)
                                        clear()
                                        Exit Sub
                                    Else
                                        sql = "update TrnIndent set CloseIndent='N' where EntNo='" & Replace(txtcodeno.Text, "'", "''") & "'"
                                        cn1.Execute(sql)
                                    End If
                                End If
                                cn.Close()
                            End If
                            If lbltitle.Text = "Approve Indent" Then

                                ' Approval is refused once a purchase order with IsEditDel 'C' is
                                ' linked to this indent's number, series and branch through
                                ' TrnPOL1.
                                sql = "SELECT DISTINCT TrnIndent.Series, TrnIndent.CdIndNo FROM TrnIndent INNER JOIN TrnPOL1 ON TrnIndent.EntNo = TrnPOL1.IndentEntno INNER JOIN TrnPurchaseOrder ON TrnPOL1.EntNo = TrnPurchaseOrder.EntNo WHERE TrnIndent.CdIndNo = @indno AND TrnIndent.Series = @series AND TrnIndent.Branchno = @branchno AND TrnPurchaseOrder.IsEditDel = 'C'"

                                cmd1 = New SqlCommand(sql, cn)
                                cmd1.Parameters.AddWithValue("@indno", txtindentno.Text)
                                cmd1.Parameters.AddWithValue("@series", gridtxtseries.TextBox1.Text)
                                cmd1.Parameters.AddWithValue("@branchno", If(branchno, ""))
                                cn.Open()
                                dr = cmd1.ExecuteReader
                                If dr.Read = True Then
                                    ' Column 0 is read as the series string and column 1 through
                                    ' GetInt64, which requires CdIndNo to come back as a bigint.
                                    MsgBox("PO Is Already Created Of Indent No='" & dr.GetString(0).ToString & Space(2) & dr.GetInt64(1).ToString & "' So You Can't Approved Again", 0, MsgTitle)
                                    cn.Close()
                                    Call clear()
                                    Exit Sub
                                Else
                                    cn.Close()
                                    Call insertproc()
                                End If
                            Else
                                cn.Close()
                                Dim i As Integer
                                i = 0
                                ' Makes up to three attempts to reserve a new entry number. Each
                                ' pass regenerates the code, indent number and series, then runs
                                ' NEw_entno in tempdb with the code number and database name. A
                                ' returned value equal to txtcodeno is saved through insertproc. A
                                ' different value counts as a clash: i goes 1, 2, and the third
                                ' clash abandons the save with a message.
                                Do
                                    Call codegenerate()
                                    Call incrindentno()
                                    Call fillseries()
                                    sql = "use tempdb " & vbCrLf & " exec NEw_entno 'indent',@entno,@dbname "
                                    ' cmd1 is reused from the department query, so its earlier
                                    ' @depname parameter is cleared before the new ones are added.
                                    cmd1.Parameters.Clear()
                                    cmd1.Parameters.AddWithValue("@entno", txtcodeno.Text)
                                    cmd1.Parameters.AddWithValue("@dbname", If(DbName, ""))
                                    cmd1.CommandText = sql
                                    cmd1.Connection = cn
                                    cn.Close()
                                    cn.Open()
                                    dr = cmd1.ExecuteReader
                                    If dr.Read = True Then
                                        If dr.GetValue(0) = txtcodeno.Text Then
                                            Call insertproc()
                                            ' The cleanup is keyed on database, type 'indent' and
                                            ' host_name(), so only this workstation's reservation
                                            ' rows for this database are removed after the insert.
                                            sql = "delete from tempdb.dbo.ins_Entno_Dup_Cheking where db='" & DbName & "' and typ='indent' and host=host_name()"
                                            cmd1.CommandText = sql
                                            cmd1.Connection = cn
                                            cn.Close()
                                            cn.Open()
                                            rcnt = cmd1.ExecuteNonQuery
                                            Exit Do
                                        Else
                                            i = i + 1
                                            If i < 3 Then
                                                Continue Do
                                            Else
                                                MsgBox("Please try after sometime")
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                    ' If the procedure returns no row, the loop ends without
                                    ' inserting and without any message.
                                    Exit Do
                                Loop
                            End If
                        End If
                    ElseIf lblmode.Text = "EDIT MODE" Then
                        ' When appindoff is 0, an indent whose status is 'A' cannot be changed
                        ' here, whether or not its number or series changed.
                        If appindoff = 0 Then

                            sql = "select Status from trnindent where entno='" & Replace(txtcodeno.Text, "'", "''") & "' and iseditdel='C'"
                            If CmdExeScalar(sql, "") = "A" Then
                                MsgBox("Approved Is Done Of Given Indent So You Can't Change In That Indent Through Indent Form", 0, MsgTitle)
                                Exit Sub
                            End If

                        End If

                        If MsgBox("Are U Sure Want To Update", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            ' If the indent number and series still equal indno and ser, the
                            ' approval and PO-link checks run and updateproc1 saves. If either
                            ' changed, both checks are skipped and updateproc saves.
                            If indno = txtindentno.Text And ser = gridtxtseries.TextBox1.Text Then
                                If appindoff <> 1 Then

                                    ' Repeats the approved-status check unless appindoff is 1,
                                    ' this time limited to the current branch.
                                    cmd1 = New SqlCommand("select status from TrnIndent where entno=@entno and TrnIndent.iseditdel='C' and TrnIndent.Branchno=@branchno", cn)
                                    cmd1.Parameters.AddWithValue("@entno", txtcodeno.Text)
                                    cmd1.Parameters.AddWithValue("@branchno", If(branchno, ""))
                                    cn.Open()
                                    dr = cmd1.ExecuteReader
                                    If dr.Read = True Then
                                        If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                                            If dr.GetString(0) = "A" Then
                                                cn.Close()
                                                MsgBox("Approved Is Done Of Given Indent So You Can't Update", 0, MsgTitle)
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                    cn.Close()
                                End If

                                ' Unlike the approval query, any TrnPOL1 link blocks the update,
                                ' whatever the purchase order's state. Here the columns are in
                                ' reverse order, so the message reads the series from index 1 and
                                ' the number from index 0.
                                cmd1 = New SqlCommand("SELECT DISTINCT dbo.TrnIndent.CdIndNo, dbo.TrnIndent.Series FROM dbo.TrnIndent INNER JOIN dbo.TrnPOL1 ON dbo.TrnIndent.EntNo = dbo.TrnPOL1.IndentEntno WHERE dbo.TrnIndent.CdIndNo = @indno AND dbo.TrnIndent.Series = @series AND dbo.TrnIndent.Branchno = @branchno", cn)
                                cmd1.Parameters.AddWithValue("@indno", txtindentno.Text)
                                cmd1.Parameters.AddWithValue("@series", gridtxtseries.TextBox1.Text)
                                cmd1.Parameters.AddWithValue("@branchno", If(branchno, ""))
                                cn.Open()
                                dr = cmd1.ExecuteReader
                                If dr.Read = True Then
                                    MsgBox("PO Is Already Created Of Indent No='" & dr.GetString(1).ToString & Space(2).ToString & dr.GetInt64(0).ToString & "' So You Can't Update", 0, MsgTitle)
                                    cn.Close()
                                    Exit Sub
                                Else
                                    cn.Close()
                                    Call updateproc1()
                                End If
                            Else
                                Call updateproc()
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

End Class
End Namespace
