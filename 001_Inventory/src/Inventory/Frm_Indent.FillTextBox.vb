' Loads one indent record, picked by its entry number, into the form and sets the controls for
' edit or approval work. It first sets the mode labels and enables or disables controls from the
' shared flags appindoff and flagapproveindent. It then reads the TrnIndent header, choosing a
' column list by whether lbltitle reads "Indent". Further lookups fill the department, requester
' or approver and department head, and the TrnIndentL lines are written into the MSF grid with one
' derived quantity per row. All queries share the connection cn and reader dr, closing the
' connection between queries, and the method ends by setting the caption and calling
' ItemSelection.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_Indent
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' no is the TrnIndent.EntNo of the record to show; when no header row matches, the controls
    ''' keep their earlier values apart from the mode settings and buttons.
    ''' </summary>
    Sub filltextbox(ByVal no As Integer)
        Dim a, en, b, c, e As String
        Dim amntdr, amntbal, prevbal As Double

        ' The integer is turned into text here because every query below puts it inside quotes as
        ' a string literal in its EntNo comparison.
        en = no
        ' The type combo is enabled up front and turned off again by each branch below, so it
        ' stays editable only when none of the three cases applies.
        cmbindenttype.Enabled = True
        Panel2.Visible = False
        ' appindoff is tested before flagapproveindent, so appindoff = 1 wins whatever
        ' flagapproveindent holds; this branch and the approval branch are the only ones that show
        ' the close-indent check box.
        If appindoff = 1 Then ' for edit
            lblmode.Text = "EDIT MODE"
            lbltitle.Text = "Indent"
            cmbindenttype.Enabled = False
            gridtxtdepartment.gridvis()
            gridtxtdepartment.TextBox1.Enabled = True
            txtindentno.Enabled = False
            dtpicker.Enabled = True
            cmbindenttype.Focus()
            chkcloseindent.Visible = True

        ElseIf flagapproveindent = 0 Then
            lblmode.Text = "EDIT MODE"
            lbltitle.Text = "Indent"
            cmbindenttype.Enabled = False
            gridtxtdepartment.gridvis()
            gridtxtdepartment.TextBox1.Enabled = True
            txtindentno.Enabled = False
            dtpicker.Enabled = True
            cmbindenttype.Focus()

        ElseIf flagapproveindent = 1 Then ' indent which has not been confirmed yet for delete operation
            ' Delete is turned off while the records filter shows "Pending"; on the Approve Indent
            ' title these settings are replaced later by the user-rights check near the end.
            If cmbrecords.Text = "Pending" Then
                btndelete1.Enabled = False
            Else
                btndelete1.Enabled = True
            End If
            lblmode.Text = "INSERT MODE"
            chkcloseindent.Visible = True
            btnnew1.Enabled = False
            cmbindenttype.Enabled = False
            gridtxtdepartment.TextBox1.Enabled = False
            txtindentno.Enabled = False
            dtpicker.Enabled = False
        End If
        ' Status defaults to "P" so the approved-quantity rule in the grid loop has a value even
        ' if the Status column is never read.
        b = "P"
        ' The two column lists differ after position 5: for "Indent" positions 6 to 9 are IndBy,
        ' CdDept, IndentHead and Appdt, and for any other title they are AppBy, CdDept,
        ' CloseIndent and IndentHead, with Appdt at 10. The numbered reads below depend on this
        ' order.
        If lbltitle.Text = "Indent" Then
            cmd1 = New SqlCommand("select EntNo,IndTyp,Series,CdIndNo,IndDate,Remk,IndBy,CdDept,IndentHead,Appdt,Status from TrnIndent where EntNo='" & en & "'", cn)
        Else
            cmd1 = New SqlCommand("select EntNo,IndTyp,Series,CdIndNo,IndDate,Remk,AppBy,CdDept,CloseIndent,IndentHead,Appdt,Status from TrnIndent where EntNo='" & en & "'", cn)
        End If

        ' The connection is opened only when closed, so a connection already open on entry is
        ' reused rather than opened a second time.
        If cn.State = ConnectionState.Closed Then
            cn.Open()
        End If
        dr = cmd1.ExecuteReader()
        If dr.Read Then
            b = dr("Status").ToString
            ' Each field check treats both a database null and a single space as blank. Because
            ' And does not short-circuit, both tests are evaluated, and Convert.ToString returns
            ' an empty string for a null.
            If (Not Convert.ToString(dr.GetValue(0)) = " ") And Not dr.IsDBNull(0) Then
                txtcodeno.Text = dr.GetInt64(0)
            Else
                txtcodeno.Text = ""
            End If

            If (Not Convert.ToString(dr.GetValue(1)) = " ") And Not dr.IsDBNull(1) Then
                cmbindenttype.Text = dr.GetString(1)
            Else
                cmbindenttype.Text = ""
            End If

            If (Not Convert.ToString(dr.GetValue(2)) = " ") And Not dr.IsDBNull(2) Then
                gridtxtseries.TextBox1.Text = dr.GetString(2)
                If flagapproveindent = 0 Then
                    gridtxtseries.gridvis()
                    gridtxtseries.TextBox1.Enabled = False
                Else
                    gridtxtseries.gridvis()
                    gridtxtseries.TextBox1.Enabled = False
                End If
            Else
                gridtxtseries.TextBox1.Text = ""
                gridtxtseries.gridvis()
            End If

            If (Not Convert.ToString(dr.GetValue(3)) = " ") And Not dr.IsDBNull(3) Then
                txtindentno.Text = dr.GetInt64(3)
            Else
                txtindentno.Text = ""
            End If

            If (Not Convert.ToString(dr.GetValue(4)) = " ") And Not dr.IsDBNull(4) Then
                Me.dtpicker.Text = VB6.Format(dr.GetDateTime(4).Date, "dd/mm/yyyy")

            Else
                dtpicker.Text = ""
            End If

            If (Not Convert.ToString(dr.GetValue(5)) = " ") And Not dr.IsDBNull(5) Then
                txtremarks.Text = dr.GetString(5)
            Else
                txtremarks.Text = ""
            End If

            If lbltitle.Text = "Indent" Then
                If (Not Convert.ToString(dr.GetValue(6)) = " ") And Not dr.IsDBNull(6) Then
                    e = dr.GetInt64(6)
                Else
                    e = ""
                End If
            Else
                If (Not Convert.ToString(dr.GetValue(6)) = " ") And Not dr.IsDBNull(6) Then
                    a = dr.GetInt64(6)
                Else
                    a = ""
                End If
            End If
            ' Position 9 is Appdt only in the "Indent" list, so the approval list reads position
            ' 10; a missing approval date is left blank for "Indent" but filled with the server
            ' date on the other title.
            If lbltitle.Text = "Indent" Then
                If (Not Convert.ToString(dr.GetValue(9)) = " ") And Not dr.IsDBNull(9) Then
                    dtpickerapproveddt.Text = VB6.Format(dr.GetDateTime(9).Date, "dd/MM/yyyy")
                Else
                    dtpickerapproveddt.Text = ""
                End If
            Else
                If (Not Convert.ToString(dr.GetValue(10)) = " ") And Not dr.IsDBNull(10) Then
                    dtpickerapproveddt.Text = VB6.Format(dr.GetDateTime(10).Date, "dd/MM/yyyy")
                Else
                    dtpickerapproveddt.Value = CDate(ServerDateTime)
                End If

            End If

            ' Position 7 is CdDept in both lists. On the approval title c is then overwritten with
            ' CloseIndent, and only the text "Y" ticks the close-indent box.
            If (Not Convert.ToString(dr.GetValue(7)) = " ") And Not dr.IsDBNull(7) Then
                c = dr.GetInt64(7)
            Else
                c = ""

            End If
            If lbltitle.Text = "Indent" Then
            Else
                If (Not Convert.ToString(dr.GetValue(8)) = " ") And Not dr.IsDBNull(8) Then
                    c = dr.GetString(8)
                Else
                    c = ""
                End If
                'approved by is the closeindents
                If c = "Y" Then
                    chkcloseindent.Checked = True
                Else
                    chkcloseindent.Checked = False
                End If

            End If

            If Not IsDBNull(dr("IndentHead")) Then
                cmbIndentHead.SelectedItem = dr("IndentHead").ToString
            Else
                cmbIndentHead.SelectedItem = "NONE"
            End If
            ' The header reader's connection is closed before the name lookups, because each of
            ' them reopens the same connection with a new reader.
            cn.Close()
            ' For "Indent" one joined query returns the requester and department names together;
            ' since it is an inner join, a missing employee or department gives no row and both
            ' boxes keep their earlier text.
            If lbltitle.Text = "Indent" Then
                cmd1 = New SqlCommand("SELECT dbo.MstEmp.empnm,dbo.MstGen.Name  FROM dbo.TrnIndent INNER JOIN dbo.MstGen ON dbo.TrnIndent.CdDept = dbo.MstGen.MstID INNER JOIN dbo.MstEmp ON dbo.TrnIndent.IndBy = dbo.MstEmp.empid WHERE dbo.TrnIndent.EntNo='" & en & "' AND dbo.MstGen.MstName = 'DEPARTMENT'", cn)
                cn.Open()
                dr = cmd1.ExecuteReader()
                If dr.Read Then
                    If (Not Convert.ToString(dr.GetValue(0)) = " ") And Not dr.IsDBNull(0) Then
                        gridtxtindentby.TextBox1.Text = dr.GetString(0)
                        gridtxtindentby.gridvis()
                    Else

                        gridtxtindentby.TextBox1.Text = ""
                        gridtxtindentby.gridvis()
                    End If
                    If (Not Convert.ToString(dr.GetValue(1)) = " ") And Not dr.IsDBNull(1) Then
                        gridtxtdepartment.TextBox1.Text = dr.GetString(1)
                        gridtxtdepartment.gridvis()
                    Else
                        gridtxtdepartment.TextBox1.Text = ""
                        gridtxtdepartment.gridvis()
                    End If
                End If

                cn.Close()
            Else
                ' The department and approver are only filled for rows with IsEditDel = 'C'. If no
                ' row comes back, the department box is cleared.
                cmd1 = New SqlCommand("SELECT dbo.MstGen.Name FROM dbo.TrnIndent INNER JOIN dbo.MstGen ON dbo.TrnIndent.CdDept = dbo.MstGen.MstID WHERE dbo.TrnIndent.EntNo = '" & en & "' AND dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIndent.IsEditDel = 'C'", cn)
                cn.Open()
                dr = cmd1.ExecuteReader()
                If dr.Read Then
                    If (Not Convert.ToString(dr.GetValue(0)) = " ") And Not dr.IsDBNull(0) Then
                        gridtxtdepartment.TextBox1.Text = dr.GetString(0)
                        gridtxtdepartment.gridvis()
                    Else
                        gridtxtdepartment.TextBox1.Text = ""
                        gridtxtdepartment.gridvis()
                    End If
                Else
                    gridtxtdepartment.TextBox1.Text = ""
                    gridtxtdepartment.gridvis()
                End If

                cn.Close()

                cmd1 = New SqlCommand("SELECT dbo.MstEmp.empnm FROM  dbo.TrnIndent INNER JOIN dbo.MstEmp ON dbo.TrnIndent.AppBy = dbo.MstEmp.empid WHERE dbo.TrnIndent.EntNo = '" & en & "' AND dbo.TrnIndent.IsEditDel = 'C'", cn)
                cn.Open()
                dr = cmd1.ExecuteReader()
                If dr.Read Then
                    If (Not Convert.ToString(dr.GetValue(0)) = " ") And Not dr.IsDBNull(0) Then
                        gridtxtindentby.TextBox1.Text = dr.GetString(0)
                        gridtxtindentby.gridvis()
                    Else
                        gridtxtindentby.TextBox1.Text = ""
                        gridtxtindentby.gridvis()
                    End If
                Else
                    gridtxtindentby.TextBox1.Text = ""
                    gridtxtindentby.gridvis()
                End If

                cn.Close()

            End If

            'Dept head from approved 
            cmd1 = New SqlCommand("select det1eng from mstgen where name=@name and mstname='DEPARTMENT'", cn)
            ' The department head is looked up by the department name now in the box, so this must
            ' follow the department lookups above; the label is cleared first so that a name with
            ' no match shows nothing.
            cmd1.Parameters.AddWithValue("@name", gridtxtdepartment.TextBox1.Text)
            cn.Open()
            dr = cmd1.ExecuteReader()
            LBLEFTheadname.Text = ""
            If dr.Read Then
                If (Not Convert.ToString(dr.GetValue(0)) = " ") And Not dr.IsDBNull(0) Then
                    LBLEFTheadname.Text = dr.GetString(0)
                Else

                    LBLEFTheadname.Text = ""

                End If
            End If
            cn.Close()


            If lbltitle.Text = "Approve Indent" Then

            Else
                ' The requester lookup list is limited to active employees (Status 'Y') of the
                ' shown department whose names start with the text already in the box, with single
                ' quotes doubled so they stay inside the SQL literals.
                gridtxtindentby.DbQuery = "SELECT dbo.MstEmp.empnm FROM dbo.MstGen INNER JOIN dbo.MstEmp ON dbo.MstGen.MstID = dbo.MstEmp.depid WHERE MstEmp.Status='Y' AND dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.MstGen.Name = '" & gridtxtdepartment.TextBox1.Text.Replace("'", "''") & "' AND empnm like '" & gridtxtindentby.TextBox1.Text.Replace("'", "''") & "%' Order by dbo.MstEmp.empnm"
            End If

            gridtxtindentby.fieldnm = "empnm"
            ' Cutting the grid to one row and then adding one drops all earlier item lines and
            ' leaves a single empty line to fill.
            MSF.Rows = 1
            MSF.Rows = 2
            ' The inner joins keep only lines whose item has a purchase unit in the 'UNIT' master
            ' and a group in the 'PRODUCT GROUP' master; the reader positions 0 to 14 are placed
            ' into fixed grid columns below.
            cmd1 = New SqlCommand("SELECT dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.MstGen.Name, dbo.TrnIndentL.PendPOQty, dbo.TrnIndentL.PIQty,dbo.TrnIndentL.IQty, dbo.TrnIndentL.AppQty, dbo.TrnIndentL.Days, dbo.TrnIndentL.ReqDate, dbo.TrnIndentL.CdItem, MstGen_1.Det2Eng,dbo.MstItm.Unit, MstItm.PurUnitStock,TrnIndentL.Rate,TrnIndentL.Amount FROM dbo.TrnIndentL INNER JOIN dbo.MstItm ON dbo.TrnIndentL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN dbo.MstGen MstGen_1 ON dbo.MstItm.ItPGrCd = MstGen_1.MstID WHERE dbo.MstGen.MstName = 'UNIT' AND dbo.MstItm.Data = 'ITM' AND dbo.TrnIndentL.EntNo =  '" & en & "' AND MstGen_1.MstName = 'PRODUCT GROUP' ORDER BY dbo.TrnIndentL.AutoNo", cn)
            cn.Open()
            dr = cmd1.ExecuteReader()
            Do While dr.Read
                ' Each line is written to the grid's current row, and that row is moved down after
                ' the line is filled, so a trailing empty row remains once the loop ends.
                MSF.TextMatrix(MSF.Row, 0) = MSF.Row
                If (Not Convert.ToString(dr.GetValue(0)) = " ") And Not IsDBNull(dr.GetValue(0)) Then
                    a = dr.GetString(0)
                    MSF.TextMatrix(MSF.Row, 2) = a.ToString
                Else
                    a = ""
                End If

                If (Not Convert.ToString(dr.GetValue(1)) = " ") And Not IsDBNull(dr.GetValue(1)) Then
                    a = dr.GetString(1)
                    MSF.TextMatrix(MSF.Row, FillColumn.ItemNameForGrid) = a.ToString
                    lblitemnm.Text = a.ToString
                    lblitemnm.Show()
                Else
                    a = ""
                End If

                If (Not Convert.ToString(dr.GetValue(2)) = " ") And Not IsDBNull(dr.GetValue(2)) Then
                    a = dr.GetString(2)
                    MSF.TextMatrix(MSF.Row, 6) = a.ToString
                Else
                    a = ""
                End If

                If (Not Convert.ToString(dr.GetValue(3)) = " ") And Not IsDBNull(dr.GetValue(3)) Then
                    a = dr.GetDouble(3)
                    MSF.TextMatrix(MSF.Row, 8) = a.ToString
                Else
                    a = ""
                End If

                If (Not Convert.ToString(dr.GetValue(4)) = " ") And Not IsDBNull(dr.GetValue(4)) Then
                    a = dr.GetDouble(4)
                    MSF.TextMatrix(MSF.Row, 12) = a.ToString
                Else
                    a = ""
                End If

                If (Not Convert.ToString(dr.GetValue(5)) = " ") And Not IsDBNull(dr.GetValue(5)) Then
                    a = dr.GetDouble(5)
                    MSF.TextMatrix(MSF.Row, 13) = a.ToString
                Else
                    a = ""
                End If
                If (Not Convert.ToString(dr.GetValue(13)) = " ") And Not IsDBNull(dr.GetValue(13)) Then
                    a = dr.GetDouble(13)
                    MSF.TextMatrix(MSF.Row, 14) = a.ToString
                Else
                    a = ""
                End If
                If (Not Convert.ToString(dr.GetValue(14)) = " ") And Not IsDBNull(dr.GetValue(14)) Then
                    a = dr.GetDouble(14)
                    MSF.TextMatrix(MSF.Row, 15) = a.ToString
                Else
                    a = ""
                End If

                If (Not Convert.ToString(dr.GetValue(6)) = " ") And Not IsDBNull(dr.GetValue(6)) Then
                    a = dr.GetDouble(6)

                    ' On the approval screen in insert mode the approved quantity (column 16) is
                    ' left empty unless the status is "A"; in every other case the stored AppQty
                    ' is shown.
                    If lbltitle.Text = "Approve Indent" Then
                        If lblmode.Text = "INSERT MODE" AndAlso b <> "A" Then
                            MSF.TextMatrix(MSF.Row, 16) = ""
                        Else
                            MSF.TextMatrix(MSF.Row, 16) = a.ToString
                        End If
                    Else
                        MSF.TextMatrix(MSF.Row, 16) = a.ToString
                    End If
                Else
                    a = ""
                End If

                If (Not Convert.ToString(dr.GetValue(7)) = " ") And Not IsDBNull(dr.GetValue(7)) Then
                    a = dr.GetInt32(7)
                    MSF.TextMatrix(MSF.Row, 18) = a.ToString
                Else
                    a = ""
                End If

                If (Not Convert.ToString(dr.GetValue(8)) = " ") And Not IsDBNull(dr.GetValue(8)) Then
                    a = VB6.Format(dr.GetDateTime(8).Date, "dd/mm/yyyy")
                    MSF.TextMatrix(MSF.Row, 20) = a.ToString
                Else
                    a = ""
                End If

                If (Not Convert.ToString(dr.GetValue(9)) = " ") And Not IsDBNull(dr.GetValue(9)) Then
                    a = dr.GetInt64(9)
                    MSF.TextMatrix(MSF.Row, 22) = a.ToString
                Else
                    a = ""
                End If
                'For the 3 item is coming as blank 
                If (Not Convert.ToString(dr.GetValue(10)) = " ") And Not IsDBNull(dr.GetValue(10)) Then
                    a = dr.GetString(10)
                    MSF.TextMatrix(MSF.Row, 3) = a.ToString
                Else
                    a = ""
                End If
                If (Not Convert.ToString(dr.GetValue(11)) = " ") And Not IsDBNull(dr.GetValue(11)) Then
                    a = dr.GetString(11)
                    MSF.TextMatrix(MSF.Row, 5) = a.ToString
                Else
                    a = ""
                End If
                If (Not Convert.ToString(dr.GetValue(12)) = " ") And Not IsDBNull(dr.GetValue(12)) Then
                    a = VB6.Format(dr.GetDouble(12), "0.00")
                    MSF.TextMatrix(MSF.Row, 10) = a.ToString
                Else
                    a = ""
                End If

                ' Column 5 holds the item's Unit and column 6 the purchase-unit name. When they
                ' match, column 7 is the issued quantity from column 13 unchanged; otherwise it is
                ' column 13 divided by column 3, rounded to two places. Example: 10 issued with 4
                ' in column 3 gives 2.5, and a zero or non-numeric column 3 gives 0 so the
                ' division never runs on zero.
                If MSF.TextMatrix(MSF.Row, 5) = MSF.TextMatrix(MSF.Row, 6) Then
                    'for same pur units 9
                    amntdr = Val(MSF.TextMatrix(MSF.Row, 13))
                    MSF.TextMatrix(MSF.Row, 7) = amntdr.ToString
                Else
                    prevbal = Val(MSF.TextMatrix(MSF.Row, 3))
                    amntdr = Val(MSF.TextMatrix(MSF.Row, 13))

                    If prevbal <> 0 Or prevbal <> 0 Then
                        amntbal = Format(Val(amntdr / prevbal), "0.00")
                        MSF.TextMatrix(MSF.Row, 7) = amntbal.ToString
                    Else
                        MSF.TextMatrix(MSF.Row, 7) = 0
                    End If
                End If
                MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1

            Loop
            cn.Close()

            ' On the approval screen the cursor goes to row 1, column 16 (approved quantity), and
            ' flag and g are set before SetTextBox runs.
            If lbltitle.Text = "Approve Indent" Then
                MSF.Row = 1
                MSF.Col = 16
                If Panel2.Visible = False Then
                    g = 1
                End If
                flag = 1
                SetTextBox()
            End If
        End If

        If lbltitle.Text = "Approve Indent" Then
            ' These rights-based settings come after the mode branches, so on the approval screen
            ' they replace the delete state chosen from the records filter.
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
            btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        End If
        If lbltitle.Text <> "Approve Indent" Then
            ' The caption reads the creating user, entry time and host through outer joins, so a
            ' missing user or host still returns the row, and that missing name is shown as
            ' "NONE".
            sql = "SELECT  MstAddUser.UserNm,TrnIndent.UserDt, MstHost.HostNm FROM TrnIndent LEFT OUTER JOIN MstHost ON TrnIndent.Host = MstHost.Id LEFT OUTER JOIN MstAddUser ON TrnIndent.CdUser = MstAddUser.CdUser where EntNo='" & en & "'"
            cmd1 = New SqlCommand(sql, cn)
            ' Closing before opening means Open never meets a connection that is already open,
            ' which would throw, whether or not the header row was found earlier.
            cn.Close()
            cn.Open()
            dr = cmd1.ExecuteReader()
            If dr.Read Then
                Me.Text = "TrnIndent"

                If Not IsDBNull(dr.GetValue(0)) Then
                    username = dr.GetString(0)
                Else
                    username = "NONE"
                End If

                If Not IsDBNull(dr.GetValue(2)) Then
                    hostname = dr.GetString(2)
                Else
                    hostname = "NONE"
                End If
                ' The caption is built as "TrnIndent", ten spaces, the user name, five spaces, the
                ' entry time, five spaces, then the host name.
                Me.Text = Me.Text & Space(10) & username & Space(5) & dr.GetDateTime(1) & Space(5) & hostname
            End If
            cn.Close()
        Else
            ' On the approval screen the approver's user and host are read through the AppCdUser
            ' and AppHost columns, and AppUserDt takes the place of UserDt.
            sql = "SELECT MstAddUser.UserNm, TrnIndent.AppUserDt, MstHost.HostNm FROM " & _
                  "TrnIndent LEFT OUTER JOIN " & _
                  "MstHost ON TrnIndent.AppHost = MstHost.Id LEFT OUTER JOIN " & _
                  "MstAddUser ON TrnIndent.AppCdUser = MstAddUser.CdUser WHERE TrnIndent.EntNo = '" & en & "'"
            cmd1 = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            dr = cmd1.ExecuteReader()
            If dr.Read Then
                Me.Text = "Approve Indent"

                If Not IsDBNull(dr.GetValue(0)) Then
                    username = dr.GetString(0)
                Else
                    username = "NONE"
                End If

                If Not IsDBNull(dr.GetValue(2)) Then
                    hostname = dr.GetString(2)
                Else
                    hostname = "NONE"
                End If
                'created by edit by and approved by etc
            End If
            cn.Close()
        End If

        ' ItemSelection runs after every load, whether or not a record was found.
        ItemSelection()
    End Sub

End Class
End Namespace
