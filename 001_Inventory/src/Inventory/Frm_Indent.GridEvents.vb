' Sets up the indent form's rights, generates entry numbers and drives cell editing in the MSF
' flex grid. Pressing Enter on the department checks it against MstGen and rebuilds the item
' lookup queries. It then fills the head label through LBLLEFTHEADNAME and moves focus to the
' series or date field. Grid clicks and Enter keys pick an editor by column and form title
' ("Indent" or "Approve Indent") and lay it over the cell through the Set*TextBox helpers. The
' shared fields v and g let the item lookups prefill row by row. Each query reuses cn and cmd1,
' opening and closing cn around it.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_Indent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the user's rights for the Indent menu entry into URights, shows them as letters in
    ''' LblRight and enables the buttons. For example, Add, Edit and View set to 1 gives "AEV". Save
    ''' stays enabled when either Add or Edit is 1. Non-admins get the entry-number box hidden,
    ''' while admins keep whatever visibility it already had.
    ''' </summary>
    Public Sub UserRights()

        Get_Right(UserCode, MDIParent1.IndentToolStripMenuItem1.Tag, branch, 1, URights)        '--check user's rights on the current form----

        Dim str As String = ""

        If URights.Add = 1 Then str += "A"
        If URights.Edit = 1 Then str += "E"
        If URights.Del = 1 Then str += "D"
        If URights.Fshow = 1 Then str += "F"
        If URights.VEIW = 1 Then str += "V"
        If URights.Printing = 1 Then str += "P"

        LblRight.Text = str
        '----------------- Disable/Enable buttons acc. to user's rights ----------------------------------------------------
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If
        If ADminlog = True Then
        Else
            gridtxtentno.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Does the same rights check as UserRights but keys it on the Approve Indent menu entry's Tag.
    ''' Unlike UserRights, it also shows the entry-number box explicitly for admins, so its
    ''' visibility is restored after UserRights has run.
    ''' </summary>
    Public Sub UserRights1()

        Get_Right(UserCode, MDIParent1.ApproveIndentToolStripMenuItem1.Tag, branch, 1, URights)        '--check user's rights on the current form----

        Dim str As String = ""

        If URights.Add = 1 Then str += "A"
        If URights.Edit = 1 Then str += "E"
        If URights.Del = 1 Then str += "D"
        If URights.Fshow = 1 Then str += "F"
        If URights.VEIW = 1 Then str += "V"
        If URights.Printing = 1 Then str += "P"

        LblRight.Text = str
        '----------------- Disable/Enable buttons acc. to user's rights ----------------------------------------------------
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If
        If ADminlog = True Then
            gridtxtentno.Visible = True
        Else
            gridtxtentno.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Builds the next entry number for this branch. Numbers are the branch followed by a six-digit
    ''' running count, and the query takes the highest EntNo whose value divided by 1000000 equals
    ''' the branch.
    ''' </summary>
    Sub codegenerate()
        Try

            cmd1 = New SqlCommand("select top 1 EntNo from TrnIndent where EntNo/1000000=@branch order by EntNo desc ", cn)
            cmd1.Parameters.AddWithValue("@branch", Convert.ToString(branch))

            Dim str2 As String

            ' The New button calls this with cn still open, so it is closed before Open.
            cn.Close()
            cn.Open()
            str2 = Convert.ToString(cmd1.ExecuteScalar)
            ' ExecuteScalar gives Nothing when no row matches, and Convert.ToString turns that or
            ' a DBNull into an empty string. So the first entry of branch 3 becomes 3000001;
            ' otherwise the highest, say 3000041, is incremented to 3000042.
            If str2 = "" Then
                txtcodeno.Text = branch & "000001"
            Else
                txtcodeno.Text = Convert.ToInt32(str2) + 1
            End If
            cn.Close()
        Catch ex As Exception
            ' On any failure txtcodeno is emptied so an earlier number is not reused.
            txtcodeno.Text = ""
            MsgBox(ex.Message)
        End Try
        ' Runs after both the success and the error path, so cn is left closed however the Try
        ' ended.
        cn.Close()

    End Sub

    ''' <summary>
    ''' Lays the free-text editor over the current grid cell by dividing the cell's position and
    ''' size by 15 and offsetting by the grid's own Left and Top. For example, CellLeft 1500 puts
    ''' the box 100 to the right of MSF.Left. The cell text is copied in, and {Home}+{End} selects
    ''' all of it so typing replaces the value.
    ''' </summary>
    Private Sub SetTextBox()
        txtmsfindent.Left = MSF.Left + MSF.CellLeft / 15
        txtmsfindent.Top = MSF.Top + MSF.CellTop / 15
        txtmsfindent.Height = MSF.CellHeight / 15
        txtmsfindent.Width = MSF.CellWidth / 15
        txtmsfindent.Visible = True
        txtmsfindent.Text = MSF.Text
        SendKeys.Send("{Home}+{End}")
        txtmsfindent.Focus()
    End Sub

    ''' <summary>
    ''' Places the item-code lookup over the current cell the same way SetTextBox does, and picks
    ''' its starting text from g and v.
    ''' </summary>
    Private Sub SetATextBox()
        ' Any error while positioning or prefilling is swallowed, leaving the lookup as the
        ' failing step left it.
        Try
            griditemcode.Left = MSF.Left + MSF.CellLeft / 15
            griditemcode.Top = MSF.Top + MSF.CellTop / 15
            griditemcode.Height = MSF.CellHeight / 15
            griditemcode.Width = MSF.CellWidth / 15
            griditemcode.Visible = True
            griditemcode.TextBox1.Visible = True
            ' With g = 1 the box is prefilled from column 2 of row v, and v moves on one row. Once
            ' v reaches MSF.Rows, past the last row, the box starts empty and g drops to 0, so
            ' later calls stop prefilling. For example, with Rows 5 and v 4 it reads row 4 and
            ' leaves v at 5; the next call clears the box and resets g.
            If g = 1 Then
                If MSF.Rows <> v Then
                    If MSF.TextMatrix(v, 2) <> "" Then
                        griditemcode.TextBox1.Text = MSF.TextMatrix(v, 2)
                        v = v + 1

                    Else
                        griditemcode.TextBox1.Text = ""
                        v = v + 1
                    End If
                Else
                    griditemcode.TextBox1.Text = ""
                    g = 0
                End If
            Else
                griditemcode.TextBox1.Text = ""
            End If

            SendKeys.Send("{Home}+{End}")
            griditemcode.Focus()

        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Counterpart of SetATextBox for the item-name lookup, reading the prefill from the
    ''' FillColumn.ItemNameForGrid column. It shares v and g with SetATextBox, so both lookups move
    ''' one common row pointer.
    ''' </summary>
    Private Sub SetATextBox1()
        Try
            griditemname.Left = MSF.Left + MSF.CellLeft / 15
            griditemname.Top = MSF.Top + MSF.CellTop / 15
            griditemname.Height = MSF.CellHeight / 15
            griditemname.Width = MSF.CellWidth / 15
            griditemname.Visible = True
            griditemname.TextBox1.Visible = True
            If g = 1 Then
                If MSF.Rows <> v Then
                    If MSF.TextMatrix(v, FillColumn.ItemNameForGrid) <> "" Then
                        griditemname.TextBox1.Text = MSF.TextMatrix(v, FillColumn.ItemNameForGrid)
                        v = v + 1
                    Else
                        griditemname.TextBox1.Text = ""
                        v = v + 1
                    End If
                Else
                    griditemname.TextBox1.Text = ""
                    g = 0
                End If
            Else
                griditemname.TextBox1.Text = ""
            End If

            SendKeys.Send("{Home}+{End}")
            griditemname.Focus()

        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Positions the date picker over the cell. If the cell text cannot become a date, CDate raises
    ''' an error and On Error jumps to label 10. That skips the select-all keys and the focus, and
    ''' the picker stays visible with its previous value.
    ''' </summary>
    Private Sub SetMaskTextBox()
        dtpmsf.Left = MSF.Left + MSF.CellLeft / 15
        dtpmsf.Top = MSF.Top + MSF.CellTop / 15
        dtpmsf.Height = MSF.CellHeight / 15
        dtpmsf.Width = MSF.CellWidth / 15
        dtpmsf.Visible = True
        On Error GoTo 10
        ' The cell text is first reformatted through the VB6 compatibility Format as day, month
        ' name and year, then parsed by CDate.
        dtpmsf.Value = CDate(Support.Format(MSF.Text, "dd/mmm/yyyy"))
        SendKeys.Send("{Home}+{End}")
        dtpmsf.Focus()

10:
    End Sub
    ''' <summary>
    ''' Hides helper columns by giving them zero width; their values stay in TextMatrix for code to
    ''' read. Column 16 is shown, 1000 wide, only when the form title is "Approve Indent".
    ''' </summary>
    Private Sub flx_Gr()
        MSF.ColWidth(1) = 0
        MSF.ColWidth(3) = 0
        MSF.ColWidth(5) = 0
        MSF.ColWidth(7) = 0
        MSF.ColWidth(9) = 0
        MSF.ColWidth(11) = 0
        MSF.ColWidth(17) = 0
        MSF.ColWidth(19) = 0
        MSF.ColWidth(21) = 0
        MSF.ColWidth(22) = 0
        MSF.ColWidth(12) = 0
        If lbltitle.Text <> "Approve Indent" Then
            MSF.ColWidth(16) = 0
        Else
            MSF.ColWidth(16) = 1000
        End If
    End Sub
    ''' <summary>
    ''' Enter in the indent-type combo moves input on to the department lookup.
    ''' </summary>
    Private Sub cmbindenttype_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbindenttype.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Department Name"
            gridtxtdepartment.TextBox1.Focus()
        End If

    End Sub
    ''' <summary>
    ''' On Enter, validates the department and prepares the rest of the header. When EmpInUser is
    ''' True this handler does nothing at all.
    ''' </summary>
    Private Sub gridtxtdepartment_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtdepartment.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            If EmpInUser = True Then

            Else
                ' The item lookup queries are rebuilt from the typed text before the department is
                ' checked. They therefore already follow this text even when a check below rejects
                ' it.
                ItemSelection()

                ' This first check is a prefix match, so any text that begins a department name
                ' other than NONE passes. An empty box also passes, since like @name + '%' becomes
                ' '%', and the empty case is caught separately further down.
                cmd1 = New SqlCommand("select DISTINCT name from mstgen where mstname='DEPARTMENT' and name like @name + '%' and name<>'NONE'", cn)
                cmd1.Parameters.AddWithValue("@name", gridtxtdepartment.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd1.ExecuteReader()
                If dr.Read = False Then
                    cn.Close()
                    MsgBox("Please Enter The Correct Department", , MsgTitle)
                    gridtxtdepartment.TextBox1.Text = ""
                    gridtxtdepartment.TextBox1.Focus()
                    gridtxtdepartment.gridvis()
                    Exit Sub
                End If
                cn.Close()
                ' In insert mode, changing the department clears the chosen indent-by person,
                ' because the indent-by list is filtered by department in LBLLEFTHEADNAME.
                If lblmode.Text = "INSERT MODE" Then
                    If EmpInUser = True Then
                    Else
                        gridtxtindentby.TextBox1.Text = ""
                        gridtxtindentby.gridvis()
                    End If
                End If
                If gridtxtdepartment.TextBox1.Text = "" Then
                    MsgBox("Please Select Department Name", , MsgTitle)
                    gridtxtdepartment.TextBox1.ReadOnly = False
                    gridtxtdepartment.TextBox1.Focus()
                    gridtxtdepartment.gridvis()
                    Exit Sub
                End If

                ' The second check needs an exact name match and at least one employee in that
                ' department. Without one there is nobody to pick as indent-by, so focus stays on
                ' the department field.
                cmd1 = New SqlCommand("SELECT dbo.MstEmp.empnm FROM dbo.MstEmp INNER JOIN dbo.MstGen ON dbo.MstEmp.depid = dbo.MstGen.MstID WHERE dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.MstGen.Name = @name", cn)
                cmd1.Parameters.AddWithValue("@name", gridtxtdepartment.TextBox1.Text)
                cn.Open()
                dr = cmd1.ExecuteReader()
                If dr.Read = False Then
                    cn.Close()
                    MsgBox("There Is No Indent By Under This Department", , MsgTitle)
                    gridtxtdepartment.TextBox1.Focus()
                    gridtxtdepartment.gridvis()
                    Exit Sub
                End If
                cn.Close()
                ' Called only after both queries have closed cn, because LBLLEFTHEADNAME opens cn
                ' without closing it first.
                LBLLEFTHEADNAME()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets the queries behind the item-code and item-name lookups. Both list only items with
    ''' ChkActInact 0 and Approve '1'. Codes are limited to the typed department prefix, while names
    ''' also include items flagged ChkAllDept '1'. The department text is spliced into the SQL
    ''' through SqlLiteralText, not passed as a parameter.
    ''' </summary>
    Private Sub ItemSelection()

        griditemcode.DbQuery = "SELECT DISTINCT MstItm.ItemNo FROM MstItm INNER JOIN MstGen ON MstItm.DeptCd = MstGen.MstID WHERE  MstItm.ChkActInact=0 and MstItm.Approve='1' and MstGen.MstName = 'DEPARTMENT' AND MstGen.Name Like '" & SqlLiteralText(gridtxtdepartment.TextBox1.Text) & "%' AND MstItm.ItemNo<>'' order by MstItm.ItemNo"
        griditemcode.TabNm = "MstItm"
        griditemcode.fieldnm = "ItemNo"

        griditemname.DbQuery = "SELECT DISTINCT MstItm.ItemNmE FROM MstItm INNER JOIN MstGen ON MstItm.DeptCd = MstGen.MstID WHERE MstItm.ChkActInact=0 and MstItm.Approve='1' and MstGen.MstName = 'DEPARTMENT'  AND ((MstGen.Name Like '" & SqlLiteralText(gridtxtdepartment.TextBox1.Text) & "%') or MstItm.ChkAllDept='1') order by MstItm.ItemNmE"
        griditemname.TabNm = "MstItm"
        griditemname.fieldnm = "ItemNme"

        Dim AllDept As String
        ' When the indent property AllDeptItem reads 1 (default "0"), both lookups drop the
        ' department filter and list every active, approved item.
        AllDept = Get_Property("AllDeptItem", "indent", "0")

        If AllDept = 1 Then
            griditemcode.DbQuery = "SELECT DISTINCT MstItm.ItemNo  FROM MstItm where ChkActInact=0  and MstItm.Approve='1' AND MstItm.ItemNo<>''"

            griditemname.DbQuery = "SELECT DISTINCT MstItm.ItemNmE FROM MstItm where ChkActInact=0  and MstItm.Approve='1'"
        End If
    End Sub
    ''' <summary>
    ''' Doubles each single quote so the text can sit inside a '...' SQL literal; for example,
    ''' O'Neil becomes O''Neil. Nothing becomes an empty string.
    ''' </summary>
    Private Function SqlLiteralText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Finishes the department step. It points the indent-by lookup at active (Status 'Y')
    ''' employees of exactly this department, fills LBLEFTheadname from the department's det1eng
    ''' value and moves focus on. Under "Approve Indent" the indent-by query is left as it was. cn
    ''' must be closed on entry, since it is opened here without a prior Close.
    ''' </summary>
    Private Sub LBLLEFTHEADNAME()
        If lbltitle.Text = "Approve Indent" Then

        Else
            gridtxtindentby.DbQuery = "SELECT dbo.MstEmp.empnm FROM dbo.MstGen INNER JOIN dbo.MstEmp ON dbo.MstGen.MstID = dbo.MstEmp.depid WHERE MstEmp.Status='Y' and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.MstGen.Name = '" & SqlLiteralText(gridtxtdepartment.TextBox1.Text) & "' order by dbo.MstEmp.empnm"
        End If
        gridtxtindentby.fieldnm = "empnm"

        cmd1 = New SqlCommand("select det1eng from mstgen where name=@name and mstname='DEPARTMENT' and name<>'NONE'", cn)
        cmd1.Parameters.AddWithValue("@name", gridtxtdepartment.TextBox1.Text)
        cn.Open()
        dr = cmd1.ExecuteReader()
        LBLEFTheadname.Text = ""
        If dr.Read = True Then
            ' Convert.ToString runs first, so a DBNull compares as an empty string instead of
            ' failing. A single-space value, a DBNull or no matching row all leave the label
            ' empty.
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                LBLEFTheadname.Text = dr.GetString(0)
            Else
                LBLEFTheadname.Text = ""
            End If
        End If
        cn.Close()
        ' Edit mode goes straight to the date, while new indents go to the series lookup first.
        If lblmode.Text = "EDIT MODE" Then
            LBMessage.Text = "Enter The Date"
            dtpicker.Focus()
        Else
            LBMessage.Text = "Enter The Indent Series"
            gridtxtseries.TextBox1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter here moves focus to the series lookup.
    ''' </summary>
    Private Sub gridtxthead_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then

            gridtxtseries.TextBox1.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Each key is replaced by whatever onlynum returns for its code before the box sees it; Enter
    ''' then moves to the indent date.
    ''' </summary>
    Private Sub txtindentno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtindentno.KeyPress
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Indent Date"
            dtpicker.Focus()

        End If
    End Sub
    ''' <summary>
    ''' Chooses and positions the cell editor for a clicked cell, based on the column, the form
    ''' title and whether items are looked up by code or by name.
    ''' </summary>
    Private Sub MSF_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.ClickEvent
        ' A row empty in item code, item name and column 13 can be edited only when it is the
        ' first or the last row. Clicking an empty middle row hides the text editor and stops, so
        ' no editor opens there.
        If MSF.TextMatrix(MSF.Row, 2) = "" And MSF.TextMatrix(MSF.Row, FillColumn.ItemNameForGrid) = "" And MSF.TextMatrix(MSF.Row, 13) = "" Then
            If MSF.Row = 1 Or MSF.Row = MSF.Rows - 1 Then
                txtmsfindent.Visible = True
                txtmsfindent.Enabled = True
            Else
                txtmsfindent.Visible = False
                txtmsfindent.Enabled = False
                Exit Sub
            End If
        Else
            If MSF.Col = 13 Then
                txtmsfindent.Visible = True
                txtmsfindent.Enabled = True
            ElseIf MSF.Col = 2 Then
                If rbitemcode.Checked = True Then
                    griditemcode.Visible = True
                    griditemcode.Enabled = True
                End If
            ElseIf MSF.Col = FillColumn.ItemNameForGrid Then
                If rbitemname.Checked = True Then
                    griditemname.Visible = True
                    griditemname.Enabled = True
                End If
            End If
        End If

        'To selected the name name base on Itemcode MSFlxgrid

        For i As Integer = 1 To MSF.Rows
            ' These two loops act only on the clicked row. On column 2 or the item-name column
            ' they set v to the current row and g to 1, so the lookup opened below prefills from
            ' this row. On other columns, v and g keep their earlier values.
            If MSF.Row = i And MSF.Col = 2 Then
                v = i + 1
                g = 1
                If MSF.Col = 2 Then
                    v = i
                    g = 1
                End If
            End If
        Next i

        For j As Integer = 1 To MSF.Rows
            If MSF.Row = j And MSF.Col = FillColumn.ItemNameForGrid Then
                v = j + 1
                g = 1
                If MSF.Col = FillColumn.ItemNameForGrid Then
                    v = j
                    g = 1
                End If
            End If
        Next j
        ' Under "Approve Indent" only columns 16 and 18 (text) and 20 (date) get an editor. Under
        ' "Indent", column 2 opens the item-code lookup, 13 and 18 the text editor and 20 the date
        ' picker; every other column hides all editors.
        If lbltitle.Text = "Approve Indent" Then
            If MSF.Col = 16 Or MSF.Col = 18 Then
                SetTextBox()
            ElseIf MSF.Col = 20 Then
                SetMaskTextBox()
            Else
                txtmsfindent.Visible = False
                dtpmsf.Visible = False
                griditemcode.Visible = False
                griditemname.Visible = False
            End If
        ElseIf lbltitle.Text = "Indent" Then
            griditemname.TextBox1.Visible = False
            If MSF.Col = 2 Then
                griditemcode.TextBox1.Visible = True
                txtmsfindent.Visible = False
                dtpmsf.Visible = False
                SetATextBox()
            ElseIf MSF.Col = 13 Or MSF.Col = 18 Then
                griditemcode.Visible = False
                griditemname.Visible = False
                SetTextBox()
            ElseIf MSF.Col = 20 Then
                SetMaskTextBox()
            Else
                txtmsfindent.Visible = False
                dtpmsf.Visible = False
                griditemcode.Visible = False
                griditemname.Visible = False
            End If
        End If

        ' When lookup by item name is selected, this second pass runs after the first. On the
        ' item-name column the first pass has hidden griditemname, and this pass shows it again
        ' through SetATextBox1.
        If rbitemname.Checked = True Then
            If lbltitle.Text = "Approve Indent" Then
                If MSF.Col = 16 Or MSF.Col = 18 Then
                    SetTextBox()
                ElseIf MSF.Col = 20 Then
                    SetMaskTextBox()
                Else
                    txtmsfindent.Visible = False
                    dtpmsf.Visible = False
                    griditemcode.Visible = False
                    griditemname.Visible = False
                End If
            ElseIf lbltitle.Text = "Indent" Then
                If MSF.Col = 2 Then
                ElseIf MSF.Col = FillColumn.ItemNameForGrid Then
                    griditemname.TextBox1.Visible = True
                    txtmsfindent.Visible = False
                    dtpmsf.Visible = False
                    SetATextBox1()
                ElseIf MSF.Col = 13 Or MSF.Col = 18 Then
                    griditemcode.Visible = False
                    griditemname.Visible = False
                    SetTextBox()
                ElseIf MSF.Col = 20 Then
                    txtmsfindent.Visible = False
                    SetMaskTextBox()
                Else
                    txtmsfindent.Visible = False
                    dtpmsf.Visible = False
                    griditemcode.Visible = False
                    griditemname.Visible = False

                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' In insert mode, Delete (key code 46) removes the current row after confirmation. When only
    ''' one data row is left under the header, the grid is shrunk to one row and grown back to two.
    ''' That blanks the row instead of removing it, so an empty row remains to type into.
    ''' </summary>
    Private Sub MSF_KeyDownEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyDownEvent) Handles MSF.KeyDownEvent

        If lblmode.Text = "INSERT MODE" Then

            If e.keyCode = 46 Then
                If MsgBox("Delete This Row !.....", vbYesNo, MsgTitle) = vbYes Then
                    If MSF.Rows = 2 Then
                        MSF.Rows = 1
                        MSF.Rows = 2
                    Else
                        MSF.RemoveItem((MSF.Row))
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter on a cell opens its editor much like a click does, but an empty row is editable only
    ''' when it is row 1, not the last row.
    ''' </summary>
    Private Sub MSF_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent

        If e.keyAscii = 13 Then
            ' After both loops below, v is the current row on columns 2 and 4 but the next row on
            ' every other column, and g is 1, so the item-code lookup fills from the current row.
            If MSF.TextMatrix(MSF.Row, 2) = "" And MSF.TextMatrix(MSF.Row, FillColumn.ItemNameForGrid) = "" And MSF.TextMatrix(MSF.Row, 13) = "" Then

                If MSF.Row = 1 Then
                    txtmsfindent.Visible = True
                    txtmsfindent.Enabled = True
                Else
                    txtmsfindent.Visible = False
                    txtmsfindent.Enabled = False
                    Exit Sub
                End If

            Else
                If MSF.Col = 13 Then
                    txtmsfindent.Visible = True
                    txtmsfindent.Enabled = True
                ElseIf MSF.Col = 2 Then
                    griditemcode.Visible = True
                    griditemcode.Enabled = True
                ElseIf MSF.Col = FillColumn.ItemNameForGrid Then
                    If rbitemname.Checked = True Then
                        griditemname.Visible = True
                        griditemname.Enabled = True
                    End If
                End If
            End If

            'To selected the name name base on Item code MSFlxgrid

            For i As Integer = 1 To MSF.Rows
                If MSF.Row = i Then
                    v = i + 1
                    g = 1
                    If MSF.Col = 2 Then
                        v = i
                        g = 1
                    End If
                End If
            Next i
            For j As Integer = 1 To MSF.Rows
                If MSF.Row = j And MSF.Col = FillColumn.ItemNameForGrid Then
                    v = j + 1
                    g = 1
                    If MSF.Col = FillColumn.ItemNameForGrid Then
                        v = j
                        g = 1
                    End If
                End If
            Next j
            ' Under "Indent", column 2 opens the item-code lookup and 20 the date picker. Every
            ' other column, hidden ones included, gets the text editor.
            If lbltitle.Text = "Approve Indent" Then
                If MSF.Col = 16 Or MSF.Col = 18 Then
                    SetTextBox()
                ElseIf MSF.Col = 20 Then
                    SetMaskTextBox()
                Else
                    txtmsfindent.Visible = False
                    dtpmsf.Visible = False
                    griditemcode.Visible = False
                    griditemname.Visible = False
                End If
            ElseIf lbltitle.Text = "Indent" Then
                griditemname.TextBox1.Visible = False
                If MSF.Col = 2 Then
                    griditemcode.TextBox1.Visible = True
                    SetATextBox()
                ElseIf MSF.Col = 13 Then
                    SetTextBox()
                ElseIf MSF.Col <> 20 Then
                    SetTextBox()
                Else
                    txtmsfindent.Visible = False
                    dtpmsf.Visible = False
                    griditemcode.Visible = False
                    griditemname.Visible = False
                    SetMaskTextBox()
                End If

            End If

            ' This second dispatch always runs, not only for name lookup. Under "Indent" it first
            ' hides the item-code text box. The item-name column ends on SetATextBox1 after the
            ' first dispatch opened the text editor there.
            If lbltitle.Text = "Approve Indent" Then
                If MSF.Col = 16 Or MSF.Col = 18 Then
                    SetTextBox()
                ElseIf MSF.Col = 20 Then
                    SetMaskTextBox()
                Else
                    txtmsfindent.Visible = False
                    dtpmsf.Visible = False
                    griditemcode.Visible = False
                    griditemname.Visible = False
                End If
            ElseIf lbltitle.Text = "Indent" Then
                griditemcode.TextBox1.Visible = False
                If MSF.Col = 2 Then
                ElseIf MSF.Col = FillColumn.ItemNameForGrid Then
                    griditemname.TextBox1.Visible = True
                    SetATextBox1()
                ElseIf MSF.Col <> 20 Then
                    SetTextBox()
                Else
                    txtmsfindent.Visible = False
                    dtpmsf.Visible = False
                    griditemcode.Visible = False
                    griditemname.Visible = False
                    SetMaskTextBox()
                End If

            End If

        End If

    End Sub

    Private Sub griditemcode_TTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles griditemcode.TTextChanged
    End Sub

    ''' <summary>
    ''' Enter writes the chosen name into the current grid cell. An empty name ends item entry: the
    ''' lookup is hidden and focus moves to remarks. Otherwise FillItem runs with the cell already
    ''' set.
    ''' </summary>
    Private Sub griditemname_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles griditemname.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF.Text = griditemname.TextBox1.Text
            If griditemname.TextBox1.Text = "" Then
                LBMessage.Text = "Enter The Remarks"
                griditemname.Visible = False
                txtremarks.Focus()
            Else
                FillItem()
            End If
        End If
    End Sub

End Class
End Namespace
