' Checks the chosen indent date against the branch's latest indent, prefills the requester and
' department from the logged-in user when the form is shown, and handles a few entry controls.
' indent_date_check reads a property and then the newest indent date. It leaves its result in the
' shared fields datestate and lastinddate for other code to read. Both routines reuse the shared
' connection cn, command cmd1 and reader dr, closing dr or cn before each new reader. When the
' user maps to an employee, the department controls are locked before ItemSelection and
' LBLLEFTHEADNAME run.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_Indent
    Inherits System.Windows.Forms.Form

    Private Sub Panel8_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub

    Public Sub indent_date_check()
        ' Closing first puts the shared connection in a known closed state, since Open on an
        ' already open connection throws.
        cn.Close()
        cn.Open()
        ' Reads the check_date property for the indent form. When no such row exists, no check
        ' applies and datestate is 2.
        cmd1 = New SqlCommand("SELECT ProValN FROM MstProperty WHERE (ProNm = 'check_date') AND (ProForm = 'indent')", cn)

        dr = cmd1.ExecuteReader()

        If dr.Read Then

            Dim a As Integer = Convert.ToInt32(dr.GetValue(0))

            ' Only the value 1 turns the check on; any other number leaves datestate at 2.
            If a = 1 Then
                cn.Close()
                cn.Open()
                ' Only indents of the current branch with IsEditDel 'C' count, and the descending
                ' order makes top 1 the latest.
                cmd1 = New SqlCommand("SELECT top 1 IndDate FROM TrnIndent WHERE IsEditDel = 'C' AND Branchno = @branchno ORDER BY IndDate DESC", cn)
                cmd1.Parameters.AddWithValue("@branchno", branchno.ToString)
                dr = cmd1.ExecuteReader

                If dr.Read Then
                    Dim a1 As Date
                    Dim c As Date
                    Dim d As Date
                    a1 = dr.GetDateTime(0)
                    c = a1.Date
                    d = dtpicker.Value.Date
                    lastinddate = dr.GetDateTime(0)
                    lastinddate = lastinddate.Date
                    ' Both dates have their time removed, so only the day counts. For example, a
                    ' last indent on the 5th and a picker date of the 6th give a negative value,
                    ' the same day gives zero, and a later indent gives a positive value.
                    datestate = Date.Compare(c, d)
                    cn.Close()
                Else
                    datestate = 2
                End If
            Else
                datestate = 2
            End If
        Else
            datestate = 2
        End If

    End Sub

    Private Sub lblmode_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblmode.DoubleClick
        Call AllShow()
    End Sub

    Private Sub lblmode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblmode.Click
        Call AllHide()
    End Sub

    Private Sub cmbIndentHead_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbIndentHead.KeyPress
        ' On Enter, the text from the code or name search box goes into row 1 of MSF, at column 2
        ' for codes or the item-name column otherwise, and then the matching SetATextBox routine
        ' runs.
        If e.KeyChar = ChrW(13) Then
            If rbitemcode.Checked Then
                MSF.Text = griditemcode.TextBox1.Text
                MSF.Row = 1
                MSF.Col = 2
                If Panel2.Visible = False Then
                    g = 1
                End If
                v = 1
                SetATextBox()
            Else
                MSF.Text = griditemname.TextBox1.Text
                MSF.Row = 1
                MSF.Col = FillColumn.ItemNameForGrid
                If Panel2.Visible = False Then
                    g = 1
                End If
                v = 1
                SetATextBox1()
            End If

            griditemname.Focus()
        End If
    End Sub

    Private Sub chkDeleteRow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDeleteRow.CheckedChanged
        If chkDeleteRow.Checked = True Then
            MsgBox("Select Sr.No. and Then Press {Delete} Key", MsgBoxStyle.OkOnly, MsgTitle)
        End If
    End Sub

    Private Sub Frm_Indent_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        EmpInUser = False
        ' In approve mode the user lookup is skipped, so the indent-by and department fields stay
        ' editable.
        If lbltitle.Text = "Approve Indent" Then
            chkdatewise.Checked = False
        Else
            cmd1 = New SqlCommand("select EmpId from MstAddUser where CdUser=@CdUser", cn)
            cmd1.Parameters.AddWithValue("@CdUser", UserCode.ToString)
            cn.Open()
            dr = cmd1.ExecuteReader
            If dr.Read Then
                Dim MstUserID As String = ""
                If IsDBNull(dr("EmpId")) = False Then
                    ' An empty EmpId or "0" counts as no linked employee and leaves indent-by
                    ' blank.
                    If dr("EmpId").ToString <> "" And dr("EmpId").ToString <> "0" Then
                        MstUserID = CStr(dr("EmpId"))
                        dr.Close()

                        cmd1 = New SqlCommand("select empnm from mstemp where empID=@empID", cn)
                        cmd1.Parameters.AddWithValue("@empID", MstUserID)
                        cn.Close()
                        cn.Open()
                        dr = cmd1.ExecuteReader
                        If dr.Read Then
                            ' Convert.ToString turns a null into an empty string, so the
                            ' single-space test cannot throw before the null check. A name that is
                            ' null or exactly one space clears the field.
                            If (Not Convert.ToString(dr.GetValue(0)) = " " And dr.IsDBNull(0) = False) Then
                                gridtxtindentby.TextBox1.Text = dr("EmpNm").ToString
                                gridtxtindentby.TextBox1.ReadOnly = True
                                ' Only a found employee name sets EmpInUser, and that flag gates
                                ' the department lookup and the two calls below.
                                EmpInUser = True
                            Else
                                gridtxtindentby.TextBox1.Text = ""
                            End If
                        End If

                        dr.Close()
                        cn.Close()
                    Else
                        gridtxtindentby.TextBox1.Text = ""
                    End If
                Else
                    gridtxtindentby.TextBox1.Text = ""
                End If
            End If
            dr.Close()
            If EmpInUser = True Then
                cn.Close()

                ' The department is matched by employee name, not id, through the DEPARTMENT rows
                ' of MstGen joined on depid.
                cmd1 = New SqlCommand("SELECT dbo.MstGen.Name FROM dbo.MstGen INNER JOIN dbo.MstEmp ON dbo.MstGen.MstID = dbo.MstEmp.depid WHERE dbo.MstGen.MstName = 'DEPARTMENT' and empnm = @empnm", cn)
                cmd1.Parameters.AddWithValue("@empnm", gridtxtindentby.TextBox1.Text.ToString)
                cn.Open()
                dr = cmd1.ExecuteReader
                If dr.Read Then
                    gridtxtdepartment.TextBox1.Text = dr("Name").ToString
                    gridtxtdepartment.TextBox1.ReadOnly = True
                    ' Ticking and disabling chkdepartment and making both department boxes
                    ' read-only keeps the indent tied to the user's department.
                    chkdepartment.Checked = True
                    chkdepartment.Enabled = False

                    Gridtxtserchdepartment.TextBox1.Text = dr("Name").ToString
                    Gridtxtserchdepartment.TextBox1.ReadOnly = True

                End If
                dr.Close()
                cn.Close()
                Call ItemSelection()
                Call LBLLEFTHEADNAME()
            End If
        End If
    End Sub

    Private Sub rbitemcode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbitemcode.CheckedChanged
        If rbitemcode.Checked = True Then
            ' The radio button's state is stored as the string "True" or "False" through INIWrite
            ' with sPath, so it is kept outside the form.
            INIWrite(sPath, "Item_Code", "ItemCode", "True")
        Else
            INIWrite(sPath, "Item_Code", "ItemCode", "False")
        End If
    End Sub
End Class
End Namespace
