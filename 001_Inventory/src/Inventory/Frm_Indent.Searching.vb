' Searches saved indents, lists the matches in a grid, and loads a double-clicked match back into
' the form. searching builds one filter and sort string from the tick boxes, text boxes, status
' combo and sort buttons, adds it to a base SELECT and prepares cmd1 with its parameters.
' findrecords then opens cn, reads through dr and fills DGV. The check-changed handlers enable or
' clear the inputs that searching reads. Because cmd1, dr and cn are shared between methods,
' searching must set cmd1 before findrecords runs, and the double-click handler reuses the same
' objects afterwards.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_Indent
    Inherits System.Windows.Forms.Form

#Region "searching"
    Sub searching()
        Dim strsql As String = ""
        Dim str As String
        g = 1
        Dim strdate As String
        strdate = ""
        str = ""
        ' Both dates are pasted into the SQL text as quoted literals, not parameters, so they are
        ' formatted with a month name for the between clause built below.
        Dim fromdate As String = VB6.Format(dtprickerfrom.Text, "dd/mmm/yyyy")
        Dim todate As String = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")

        ' Which of the three clauses is used depends on which of series and number is filled. If
        ' both are empty, str stays empty and the check further down stops the search. Each clause
        ' repeats the department, 'C' and branch conditions because the filtered base query has no
        ' WHERE of its own.
        If chkindentno.Checked = True Then
            If txtsrchserise.Text <> "" And txtserchindentno.Text = "" Then
                str = " where Series=@series and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIndent.IsEditDel = 'C' and TrnIndent.Branchno=@branchno"
            ElseIf txtsrchserise.Text = "" And txtserchindentno.Text <> "" Then
                str = " where CdIndNo=@indno and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIndent.IsEditDel = 'C' and TrnIndent.Branchno=@branchno"

            ElseIf txtsrchserise.Text <> "" And txtserchindentno.Text <> "" Then
                str = " where Series=@series and CdIndNo=@indno and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIndent.IsEditDel = 'C' and TrnIndent.Branchno=@branchno"
            Else
                str = ""
            End If
        End If

        If chkdepartment.Checked = True Then
            If Gridtxtserchdepartment.TextBox1.Text <> "" Then
                ' An empty str decides whether this clause opens with " where" or joins with "
                ' and". The repeated conditions are harmless because they are all ANDed.
                If str = "" Then
                    str = " where dbo.MstGen.Name=@dept and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIndent.IsEditDel = 'C' and TrnIndent.Branchno=@branchno"
                Else
                    str = str & " and dbo.MstGen.Name=@dept and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIndent.IsEditDel = 'C' and TrnIndent.Branchno=@branchno"
                End If
            End If
        End If
        ' The status clause starts with " and". It joins a where clause built above, the WHERE
        ' already in the unfiltered queries below or, when only the date box is ticked, the ON
        ' condition of the last inner join, where it filters the same way.
        If cmbrecords.Text = "Approved" Then
            str = str & " and dbo.TrnIndent.Status = 'A' and TrnIndent.Branchno=@branchno"
        ElseIf cmbrecords.Text = "Pending" Then
            str = str & " and dbo.TrnIndent.Status= 'P' and TrnIndent.Branchno=@branchno"
        End If
        If chkdatewise.Checked = True Then

            ' The date clause follows the same opening or joining rule as the department clause.
            If dtpickerto.Text <> "" And dtprickerfrom.Text <> "" Then
                If str = "" Then
                    str = " where IndDate between '" & fromdate & "' and '" & todate & "' and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIndent.IsEditDel = 'C' and TrnIndent.Branchno=@branchno"
                Else
                    str = str & " and IndDate between '" & fromdate & "' and '" & todate & "' and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIndent.IsEditDel = 'C' and TrnIndent.Branchno=@branchno"
                End If
            End If
        End If


        ' The sort blocks run after every filter clause because ORDER BY must end the statement.
        If rbindentno.Checked = True Then
            If str = "" Then
                If rbascending.Checked = True Then
                    str = " order by CdIndNo asc"
                Else
                    str = " order by CdIndNo desc"
                End If
            Else
                If rbascending.Checked = True Then
                    str = str & " order by CdIndNo asc"
                Else
                    str = str & " order by CdIndNo desc"
                End If
            End If
        End If

        If rbdepartment.Checked = True Then
            If str = "" Then
                If rbascending.Checked = True Then
                    str = " order by dbo.MstGen.Name asc"
                Else
                    str = " order by dbo.MstGen.Name desc"
                End If
            Else
                If rbascending.Checked = True Then
                    str = str & " order by dbo.MstGen.Name asc"
                Else
                    str = str & " order by dbo.MstGen.Name desc"
                End If
            End If
        End If

        If rbindentby.Checked = True Then
            If str = "" Then
                If rbascending.Checked = True Then
                    str = " order by dbo.MstEmp.empnm asc"
                Else
                    str = " order by dbo.MstEmp.empnm desc"
                End If
            Else
                If rbascending.Checked = True Then
                    str = str & " order by dbo.MstEmp.empnm asc"
                Else
                    str = str & " order by dbo.MstEmp.empnm desc"
                End If
            End If
        End If
        ' Closing first lets findrecords call Open without failing on a connection left open.
        ' Closing an already closed SqlConnection does nothing.
        cn.Close()
        ' A ticked box with no value shows a message and moves focus there. No query runs, so the
        ' grid keeps its previous rows.
        If chkindentno.Checked = True And txtsrchserise.Text = "" And txtserchindentno.Text = "" Then
            MsgBox("Enter The Series or IndentNo", , MsgTitle)
            txtsrchserise.Focus()
        ElseIf chkdepartment.Checked = True And Gridtxtserchdepartment.TextBox1.Text = "" Then
            MsgBox("Enter The Department Name", , MsgTitle)
            Gridtxtserchdepartment.TextBox1.Focus()
        Else
            ' With no filter box ticked, a base query with its own WHERE is used and str holds
            ' only the status and sort text. For example, Pending sorted by indent number
            ' ascending ends in "... Status= 'P' and TrnIndent.Branchno=@branchno order by CdIndNo
            ' asc".
            If chkindentno.Checked = False And chkdepartment.Checked = False And chkdatewise.Checked = False Then
                If cmbrecords.Text = "All" Then
                    strsql = "SELECT dbo.TrnIndent.Series,dbo.TrnIndent.CdIndNo,dbo.TrnIndent.EntNo,dbo.TrnIndent.IndDate, dbo.MstEmp.empnm, dbo.MstGen.Name FROM dbo.TrnIndent INNER JOIN dbo.MstGen ON dbo.TrnIndent.CdDept = dbo.MstGen.MstID INNER JOIN dbo.MstEmp ON dbo.TrnIndent.IndBy = dbo.MstEmp.empid WHERE dbo.MstGen.MstName = 'DEPARTMENT' and dbo.TrnIndent.IsEditDel = 'C' and TrnIndent.Branchno=@branchno" & str
                ElseIf cmbrecords.Text = "Approved" Then
                    strsql = "SELECT dbo.TrnIndent.Series,dbo.TrnIndent.CdIndNo, dbo.TrnIndent.EntNo, dbo.TrnIndent.IndDate, dbo.MstEmp.empnm, dbo.MstGen.Name FROM dbo.TrnIndent INNER JOIN dbo.MstGen ON dbo.TrnIndent.CdDept = dbo.MstGen.MstID INNER JOIN dbo.MstEmp ON dbo.TrnIndent.IndBy = dbo.MstEmp.empid WHERE dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIndent.IsEditDel = 'C' and TrnIndent.Branchno=@branchno" & str
                ElseIf cmbrecords.Text = "Pending" Then
                    strsql = "SELECT dbo.TrnIndent.Series,dbo.TrnIndent.CdIndNo, dbo.TrnIndent.EntNo, dbo.TrnIndent.IndDate, dbo.MstEmp.empnm, dbo.MstGen.Name FROM dbo.TrnIndent INNER JOIN dbo.MstGen ON dbo.TrnIndent.CdDept = dbo.MstGen.MstID INNER JOIN dbo.MstEmp ON dbo.TrnIndent.IndBy = dbo.MstEmp.empid WHERE dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIndent.IsEditDel = 'C' and TrnIndent.Branchno=@branchno" & str

                End If
            Else
                ' At least one filter box is ticked, so the base query has no WHERE and the clause
                ' must come from str.
                strsql = "SELECT dbo.TrnIndent.Series,dbo.TrnIndent.CdIndNo,dbo.TrnIndent.EntNo,dbo.TrnIndent.IndDate, dbo.MstEmp.empnm, dbo.MstGen.Name FROM dbo.TrnIndent INNER JOIN dbo.MstGen ON dbo.TrnIndent.CdDept = dbo.MstGen.MstID INNER JOIN dbo.MstEmp ON dbo.TrnIndent.IndBy = dbo.MstEmp.empid " & str
            End If
            cmd1 = New SqlCommand(strsql, cn)
            ' All four parameters are added every time, because any variant of strsql may refer to
            ' any of the placeholders.
            cmd1.Parameters.AddWithValue("@series", txtsrchserise.Text)
            cmd1.Parameters.AddWithValue("@indno", txtserchindentno.Text)
            cmd1.Parameters.AddWithValue("@dept", Gridtxtserchdepartment.TextBox1.Text)
            ' A Nothing branchno is sent as an empty string.
            cmd1.Parameters.AddWithValue("@branchno", If(branchno, ""))
            findrecords()
        End If
    End Sub
#End Region

#Region "findrecords"
    Sub findrecords()
        Dim int, i As Integer
        int = 0
        i = 0
        cn.Open()
        dr = cmd1.ExecuteReader()
        ' The grid is emptied before filling, so int, counted from zero, stays in step with the
        ' index of each added row.
        DGV.Rows.Clear()
        While dr.Read()

            DGV.Rows.Add()
            i = 0
            ' Convert.ToString turns DBNull into an empty string, so the non-short-circuit And
            ' does not throw on null. Null values and a single space both give an empty cell.
            ' Series and number are joined with a hyphen, so series "A" and number 12 give "A-12",
            ' the text the double-click query matches.
            If (Convert.ToString(dr.GetValue(0)) <> " ") And (Not dr.IsDBNull(0)) Then
                DGV.Rows(int).Cells(i).Value = dr.GetString(0) & "-" & dr.Item(1)
            Else
                DGV.Rows(int).Cells(i).Value = ""

            End If
            i = i + 1

            If (Convert.ToString(dr.GetValue(2)) <> " ") And (Not dr.IsDBNull(2)) Then
                ' GetInt64 expects EntNo to come back as a 64-bit integer, and any other column
                ' type throws InvalidCastException.
                DGV.Rows(int).Cells(i).Value = dr.GetInt64(2)
            Else
                DGV.Rows(int).Cells(i).Value = ""

            End If
            i = i + 1

            If (Convert.ToString(dr.GetValue(3)) <> " ") And (Not dr.IsDBNull(3)) Then
                DGV.Rows(int).Cells(i).Value = VB6.Format(dr.GetDateTime(3).Date, "dd/mm/yyyy")
            Else
                DGV.Rows(int).Cells(i).Value = ""

            End If
            ' Adding 2 skips grid column 3, so the employee name lands in cell 4.
            i = i + 2

            If (Convert.ToString(dr.GetValue(4)) <> " ") And (Not dr.IsDBNull(4)) Then
                DGV.Rows(int).Cells(i).Value = dr.GetString(4)
            Else
                DGV.Rows(int).Cells(i).Value = ""

            End If
            ' Adding 2 again skips column 5, so the department name lands in cell 6.
            i = i + 2

            If (Convert.ToString(dr.GetValue(5)) <> " ") And (Not dr.IsDBNull(5)) Then
                DGV.Rows(int).Cells(i).Value = dr.GetString(5)
            Else
                DGV.Rows(int).Cells(i).Value = ""

            End If

            int = int + 1

        End While
        cn.Close()
        DGV.Focus()
    End Sub
#End Region

#Region "department Check Changed"

    Private Sub chkdepartment_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdepartment.CheckedChanged
        If chkdepartment.Checked = True Then
            Gridtxtserchdepartment.TextBox1.Enabled = True
            Gridtxtserchdepartment.TextBox1.Focus()
        Else
            ' Unticking empties the department box, so it starts blank when ticked again.
            Gridtxtserchdepartment.TextBox1.Text = ""
            Gridtxtserchdepartment.gridvis()
            Gridtxtserchdepartment.TextBox1.Enabled = False
        End If
    End Sub
#End Region

#Region "indentno checkchanged"

    Private Sub chkindentno_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkindentno.CheckedChanged
        If chkindentno.Checked = True Then
            txtsrchserise.Enabled = True
            txtserchindentno.Enabled = True
            txtsrchserise.Focus()
        Else
            ' Unticking clears both inputs, so @series and @indno are empty the next time the box
            ' is ticked.
            txtsrchserise.Text = ""
            txtserchindentno.Text = ""
            txtsrchserise.Enabled = False
            txtserchindentno.Enabled = False
        End If
    End Sub
#End Region

#Region "Date Wise Check Changed"

    Private Sub chkdatewise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdatewise.CheckedChanged
        If chkdatewise.Checked = True Then
            dtpickerto.Enabled = True
            dtprickerfrom.Enabled = True
            dtprickerfrom.Focus()
        Else
            ' Unlike the other two handlers, this one keeps the picker values when the box is
            ' unticked.
            dtpickerto.Enabled = False
            dtprickerfrom.Enabled = False
        End If
    End Sub
#End Region

#Region "Double Click"

    Private Sub dgvindent_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick
        Dim X As String
        If DGV.CurrentRow Is Nothing Then
            Exit Sub
        End If
        ' The row index goes through Convert.ToInt16, which throws OverflowException above 32767.
        X = DGV.CurrentRow.Index
        X = Convert.ToString(Convert.ToInt16(X))

        ' ser gets the "series-number" text and cdno gets the EntNo value that findrecords wrote
        ' into cells 0 and 1.
        ser = DGV.Rows(CInt(X)).Cells(0).Value()
        cdno = DGV.Rows(CInt(X)).Cells(1).Value()
        ' Closing then opening gives an open connection whatever state cn was left in.
        cn.Close()
        cn.Open()

        ' The close-indent flag is read only when appindoff is 1 and flagapproveindent is 0.
        If appindoff = 1 Then
            If flagapproveindent = 0 Then
                Dim y As String
                ' ltrim removes the leading spaces that T-SQL str() adds when it right-justifies
                ' the number. That makes the rebuilt text equal the grid's "A-12" form.
                sql = "SELECT CloseIndent FROM TrnIndent  WHERE series+'-'+ltrim(str(cdindno)) = @ser AND (IsEditDel = 'C')"
                cmd1 = New SqlCommand(sql, cn)
                cmd1.Parameters.AddWithValue("@ser", If(ser, ""))
                dr = cmd1.ExecuteReader()
                ' If no row matches, chkcloseindent keeps its current state.
                If dr.Read() Then
                    y = dr.GetString(0)
                    If y = "Y" Then
                        chkcloseindent.Checked = True
                    Else
                        chkcloseindent.Checked = False
                    End If
                End If
                cn.Close()
            End If
        End If

        ' An empty cdno comes from a null or blank EntNo cell, and then nothing is loaded.
        If cdno = "" Then
            Exit Sub
        Else
            filltextbox(CInt(cdno))
            gridtxtdepartment.TextBox1.Focus()

            ' OriginalDate is taken after filltextbox, so it holds the date of the loaded indent.
            OriginalDate = dtpicker.Text

            DGV.DataSource = Nothing
            If DGV.Rows.Count > 0 Then
                DGV.Rows.Clear()
            End If

            ' On the approve screen, column 13 of every MSF row from 1 down is painted yellow. The
            ' current row and column are saved and restored because setting Row and Col moves the
            ' cell that CellBackColor acts on.
            If lbltitle.Text = "Approve Indent" Then
                Dim X1, Y1 As Integer
                X1 = MSF.Row
                Y1 = MSF.Col
                For i = 1 To MSF.Rows - 1
                    MSF.Row = i
                    MSF.Col = 13
                    MSF.CellBackColor = Color.Yellow
                Next
                MSF.Row = X1
                MSF.Col = Y1
            End If
        End If
    End Sub
#End Region

End Class
End Namespace
