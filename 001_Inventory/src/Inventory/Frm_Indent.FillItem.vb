' Fills one row of the indent grid from the item master once an item name is entered, and handles
' Enter-key movement through the indent form's date pickers, remarks and indent-by fields, plus
' form reset and indent numbering. FillItem first rejects repeated names, then reads the item's
' number, unit, product group and stock, and refuses items whose group is NONE or whose stock
' breaks the max-quantity rule. It then looks up a rate, falling back to the item master, and the
' pending PO quantity. Every method here shares the form-level connection cn, command cmd1 and
' reader dr. After the grid moves, the current column decides which editor (SetATextBox,
' SetATextBox1, SetTextBox or SetMaskTextBox) is placed.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports system.Math
Imports system.Convert
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_Indent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works on the current grid row, MSF.Row. Every rejection returns early; the item-lookup
    ''' rejections also put the cursor back on the item-name column through SetATextBox1, so the
    ''' user can retype the name.
    ''' </summary>
    Private Sub FillItem()

        LBLEFTINFO.Text = ""
        Dim itemno As String = ""
        Dim cdItem As Double = 0
        Dim Rate, stock As Double
        Dim reqdate As Double = 0
        Dim item As String = ""
        Dim name As String = ""
        Dim unit, prodgrp, deptt As String
        Dim series As String

        ' The duplicate check runs only when the current row is beyond Rows-2, meaning the last
        ' grid row. It compares that row against rows 1 to Rows-2 and skips blank names. For
        ' example, with Rows=5 and Row=4, rows 1 to 3 are compared. In either case the code-entry
        ' box is hidden and the column moves to 13.
        If lblmode.Text = "EDIT MODE" Then
            If MSF.Row > MSF.Rows - 2 Then
                Dim a2 As String = MSF.TextMatrix(MSF.Row, FillColumn.ItemNameForGrid)
                For i1 As Integer = 1 To MSF.Rows - 2
                    Dim b2 As String = MSF.TextMatrix(i1, FillColumn.ItemNameForGrid)
                    If MSF.TextMatrix(i1, FillColumn.ItemNameForGrid) <> "" Then
                        If b2 = a2 Then
                            MsgBox("Item Name Can't Be Reapeted", MsgBoxStyle.OkOnly, MsgTitle)
                            Exit Sub
                        End If
                    End If
                Next i1
                griditemcode.Visible = False
                MSF.Col = 13
            Else
                griditemcode.Visible = False
                MSF.Col = 13
            End If
        End If

        Dim ch As String = ""
        ' In insert mode the check does not skip blank earlier cells. An empty current name
        ' therefore also matches an empty earlier row. This branch hides the name-entry box, not
        ' the code box.
        If lblmode.Text = "INSERT MODE" Then
            If MSF.Row > MSF.Rows - 2 Then
                For i = 1 To MSF.Rows - 2
                    ch = MSF.TextMatrix(i, FillColumn.ItemNameForGrid)
                    If MSF.TextMatrix(MSF.Row, FillColumn.ItemNameForGrid) = ch Then
                        MsgBox("Item Name Can't Be Reapeted", MsgBoxStyle.OkOnly, MsgTitle)
                        Exit Sub
                    End If
                Next
                griditemname.Visible = False
                MSF.Col = 13
            Else
                griditemname.Visible = False
                MSF.Col = 13
            End If
        End If

        Dim ao_maxqty As Double = 0
        Dim leadtime As Double = 0
        ' MstGen is joined twice: once by purchase unit with MstName 'UNIT', and once as MstGen_1
        ' by product group. Only active (ChkActInact=0), approved ('1') rows with Data 'ITM'
        ' match. The ordinals used below follow the select list: 0 ItemNo, 1 unit name, 2 CdItem,
        ' 3 Unit, 4 product group, 5 PurUnitStock, 6 MaxQty.
        cmd1 = New SqlCommand("SELECT dbo.MstItm.ItemNo, dbo.MstGen.Name, dbo.MstItm.CdItem, dbo.MstItm.Unit,MstGen_1.Det2Eng,dbo.MstItm.PurUnitStock,dbo.MstItm.MaxQty,dbo.MstItm.Rate,MstItm.MaxQtyZero FROM dbo.MstItm INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN dbo.MstGen MstGen_1 ON dbo.MstItm.ItPGrCd = MstGen_1.MstID WHERE dbo.MstItm.ItemNmE = @ItemName AND dbo.MstGen.MstName = 'UNIT' AND dbo.MstItm.Data = 'ITM' AND MstGen_1.MstName = 'PRODUCT GROUP' AND MstItm.ChkActInact=0 and MstItm.Approve='1' ", cn)
        cmd1.Parameters.AddWithValue("@ItemName", griditemname.TextBox1.Text)
        ' Closing first releases any reader still open on the shared connection from an earlier
        ' command, because a second ExecuteReader on the same connection would fail while one is
        ' open.
        cn.Close()
        If cn.State = ConnectionState.Closed Then
            cn.Open()
        End If
        dr = cmd1.ExecuteReader
        series = ""
        item = ""
        If dr.Read Then

            ' Each column is tested against DBNull before its typed getter is called, because
            ' GetString and GetDouble throw on DBNull. The text test only excludes a value of
            ' exactly one space. A product group of NONE stops the fill.
            If Not Convert.ToString(dr.GetValue(4)) = " " And dr.IsDBNull(4) = False Then
                If dr.GetString(4) = "NONE" Then
                    MsgBox("Please Enter The Product Group Of Given Item Name In Item Master", MsgBoxStyle.OkOnly, MsgTitle)
                    cn.Close()
                    MSF.Col = FillColumn.ItemNameForGrid
                    Call SetATextBox1()
                    Exit Sub
                End If
            End If

            ' Stock and max quantity are read early, for validation only, and default to 0 when
            ' missing.
            If Not Convert.ToString(dr.GetValue(5)) = " " And dr.IsDBNull(5) = False Then
                stock = dr.GetDouble(5)
            Else : stock = 0
            End If
            If Not Convert.ToString(dr.GetValue(6)) = " " And dr.IsDBNull(6) = False Then
                ao_maxqty = dr.GetDouble(6)
            Else : ao_maxqty = 0
            End If
            Dim maxqtyzeroyn As Boolean = False

            ' MaxQtyZero is read by name; a NULL value leaves it False.
            If IsDBNull(dr.Item("MaxQtyZero")) = False Then
                maxqtyzeroyn = dr.Item("MaxQtyZero")
            End If
            ' In VB, And binds tighter than Or. The outer test is therefore true when max quantity
            ' is nonzero, or when EnggOff is 0 and MaxQtyZero is set. Inside it, the item is
            ' rejected when stock exceeds max, or when max is 0 and EnggOff is 0. Example: max 50
            ' and stock 60 is rejected, while max 50 and stock 40 passes. With max 0, EnggOff 0
            ' and the flag set, the item is rejected whatever the stock.
            If ao_maxqty <> 0 Or ao_maxqty <> 0 Or EnggOff = 0 And maxqtyzeroyn = True Then
                If stock > ao_maxqty Or (ao_maxqty = 0 And EnggOff = 0) Then
                    MsgBox("Please Check Maxqty=" & ao_maxqty.ToString & " And Stock Qty=" & stock.ToString & " Of Given ItemName In Item Master", MsgBoxStyle.OkOnly, MsgTitle)
                    cn.Close()
                    MSF.Col = FillColumn.ItemNameForGrid
                    Call SetATextBox1()
                    Exit Sub
                End If
            End If

            ' Column 0 receives the row number. The item fields go to fixed columns: 2 item
            ' number, 6 unit name, 22 item code, 5 unit, 3 product group, and 10 stock with two
            ' decimals. A missing product group or stock writes 0 instead of a blank.
            MSF.TextMatrix(MSF.Row, 0) = MSF.Row
            If Not Convert.ToString(dr.GetValue(0)) = " " And dr.IsDBNull(0) = False Then
                itemno = dr.GetString(0)
                MSF.TextMatrix(MSF.Row, 2) = itemno
            Else
                MSF.TextMatrix(MSF.Row, 2) = ""
            End If
            If Not Convert.ToString(dr.GetValue(1)) = " " And dr.IsDBNull(1) = False Then
                name = dr.GetString(1)
                MSF.TextMatrix(MSF.Row, 6) = name
            Else
                MSF.TextMatrix(MSF.Row, 6) = ""
            End If
            If Not Convert.ToString(dr.GetValue(2)) = " " And dr.IsDBNull(2) = False Then
                ' The item code is kept as text in item and used later as the parameter for the
                ' pending-quantity lookup. If the code is NULL, item stays empty.
                item = CStr(dr.GetInt64(2))
                MSF.TextMatrix(MSF.Row, 22) = item
            Else
                MSF.TextMatrix(MSF.Row, 22) = ""
            End If
            If Not Convert.ToString(dr.GetValue(3)) = " " And dr.IsDBNull(3) = False Then
                unit = dr.GetString(3)
                MSF.TextMatrix(MSF.Row, 5) = unit
            Else
                MSF.TextMatrix(MSF.Row, 5) = ""
            End If
            If Not Convert.ToString(dr.GetValue(4)) = " " And dr.IsDBNull(4) = False Then
                prodgrp = dr.GetString(4)
                MSF.TextMatrix(MSF.Row, 3) = prodgrp
            Else
                MSF.TextMatrix(MSF.Row, 3) = 0
            End If
            If Not Convert.ToString(dr.GetValue(5)) = " " And dr.IsDBNull(5) = False Then
                stock = dr.GetDouble(5)
                MSF.TextMatrix(MSF.Row, 10) = VB6.Format(stock, "0.00")
            Else
                MSF.TextMatrix(MSF.Row, 10) = 0
            End If
        Else
            ' When no active, approved item matches, the name box is cleared and the cursor
            ' returns to the item-name column.
            cn.Close()
            MsgBox("Please Enter Valid Item Name", MsgBoxStyle.OkOnly, MsgTitle)
            griditemname.TextBox1.Text = ""
            MSF.Col = FillColumn.ItemNameForGrid
            Call SetATextBox1()
            Exit Sub
        End If
        cn.Close()
        Dim corate As Double = 0
        ' Takes NewRate from the newest GRN by GRNDT, chaining GRN lines to inspection to MIN
        ' lines to the item. Only rows with IsEditDel 'C' are used. The name now comes from the
        ' grid cell, not from the editor text used in the first query.
        cmd1 = New SqlCommand("SELECT  TOP 1 C.NewRate FROM TrnGRNL A INNER JOIN  TrnInspection B ON A.ICENTNo = B.EntNo INNER JOIN  TrnMINL C ON B.MinEntNo = C.EntNo INNER JOIN  TrnGRN D ON A.EntNo = D.EntNo INNER JOIN  Mstitm E ON C.CdItem = E.CdItem   WHERE     A.IsEditDel = 'C' And B.IsEditDel='C' AND A.Data = 'GRN'  AND B.data = 'INS' AND C.Data = 'MIN'  AND E.ItemNme = @ItemName ORDER BY D.GRNDT DESC", cn)
        cmd1.Parameters.AddWithValue("@ItemName", MSF.TextMatrix(MSF.Row, FillColumn.ItemNameForGrid).ToString)
        cn.Open()
        dr = cmd1.ExecuteReader
        ' Read is called before HasRows is checked, and corate stays 0 when no row comes back.
        dr.Read()
        If dr.HasRows = True Then corate = NullNum(dr.GetValue(0))
        cn.Close()
        ' Falls back to the item master Rate when no receipt rate was found or it was zero. Val
        ' parses the leading numeric text, so a NULL or a missing row leaves 0.
        If corate = 0 Then
            cmd1 = New SqlCommand("Select Rate From MstItm Where ItemNme = @ItemName", cn)
            cmd1.Parameters.AddWithValue("@ItemName", MSF.TextMatrix(MSF.Row, FillColumn.ItemNameForGrid).ToString)
            cn.Open()
            dr = cmd1.ExecuteReader
            dr.Read()
            If dr.HasRows = True Then
                If Not IsDBNull(dr("Rate")) Then
                    corate = Val(dr("Rate"))
                Else : corate = 0
                End If
            Else : corate = 0
            End If
        End If
        cn.Close()
        ' The rate is rounded to two places for column 14; for example, 12.3456 becomes 12.35.
        MSF.TextMatrix(MSF.Row, 14) = Math.Round(corate, 2)
        ' Looks up PendPOQty in indent lines by item code, using only the first row returned. If
        ' there is no row, column 8 keeps its previous content. custock is form-level, so the
        ' value outlives this call.
        cmd1 = New SqlCommand("select PendPOQty from TrnIndentL where CdItem=@CdItem", cn)
        cmd1.Parameters.AddWithValue("@CdItem", item.ToString)
        cn.Open()
        dr = cmd1.ExecuteReader
        If dr.Read Then
            If Not Convert.ToString(dr.GetValue(0)) = " " And dr.IsDBNull(0) = False Then
                custock = dr.GetDouble(0)
                MSF.TextMatrix(MSF.Row, 8) = custock
            Else : MSF.TextMatrix(MSF.Row, 8) = 0
            End If
        End If
        cn.Close()
        ' Repeats the start-of-method duplicate checks. It runs only if the current column still
        ' equals the item-name column at this point.
        If MSF.Col = FillColumn.ItemNameForGrid Then
            If lblmode.Text = "INSERT MODE" Then
                If MSF.Row > MSF.Rows - 2 Then
                    For i = 1 To MSF.Rows - 2
                        ch = MSF.TextMatrix(i, FillColumn.ItemNameForGrid)
                        If MSF.TextMatrix(MSF.Row, FillColumn.ItemNameForGrid) = ch Then
                            MsgBox("Item Name Can't Be Reapeted", MsgBoxStyle.OkOnly, MsgTitle)
                            Exit Sub
                        End If
                    Next
                    griditemname.Visible = False
                    MSF.Col = 13
                Else
                    griditemname.Visible = False
                    MSF.Col = 13
                End If
            ElseIf lblmode.Text = "EDIT MODE" Then
                If MSF.Row > MSF.Rows - 2 Then
                    Dim a3 As String = MSF.TextMatrix(MSF.Row, FillColumn.ItemNameForGrid)
                    For i2 As Integer = 1 To MSF.Rows - 2
                        Dim b3 As String = MSF.TextMatrix(i2, FillColumn.ItemNameForGrid)
                        If MSF.TextMatrix(i2, FillColumn.ItemNameForGrid) <> "" Then
                            If b3 = a3 Then
                                MsgBox("Item Name Can't Be Reapeted", MsgBoxStyle.OkOnly, MsgTitle)
                                Exit Sub
                            End If
                        End If
                    Next i2
                    griditemcode.Visible = False
                    MSF.Col = 13
                Else
                    griditemcode.Visible = False
                    MSF.Col = 13
                End If
            End If
        End If
        ' Picks the editor from the final column: 2 uses SetATextBox, the item-name column uses
        ' SetATextBox1, 20 uses SetMaskTextBox, and any other column uses SetTextBox.
        If MSF.Col = 2 Then
            SetATextBox()
        ElseIf MSF.Col = FillColumn.ItemNameForGrid Then
            SetATextBox1()
        ElseIf MSF.Col <> 20 Then
            SetTextBox()
        Else
            SetMaskTextBox()
        End If
    End Sub

    ''' <summary>
    ''' On Enter, copies the picked date into the cell and writes the day difference from the indent
    ''' date dtpicker to column 18. A row date ten days after the indent date gives 10; an earlier
    ''' date gives a negative number.
    ''' </summary>
    Private Sub dtpmsf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpmsf.KeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF.text = dtpmsf.Text
            Dim a As Integer
            a = DateDiff("d", dtpicker.Value, dtpmsf.Value)
            MSF.TextMatrix(MSF.Row, 18) = a
            ' Only column 20 moves to the next row. On row Rows-2 in item-code mode, the picker
            ' hides and focus goes to remarks, but the code continues and still advances.
            If MSF.Col = 20 Then
                If MSF.Row = MSF.Rows - 2 Then
                    dtpmsf.Visible = False
                    txtremarks.Focus()
                End If
                ' Adds a grid row when on the last one, steps down, and clears the entry box. The
                ' next column is 16 on the approve screen, otherwise the entry column.
                If rbitemcode.Checked = True Then
                    If MSF.Row = MSF.Rows - 1 Then
                        MSF.Rows = MSF.Rows + 1
                    End If
                    MSF.Row = MSF.Row + 1
                    dtpmsf.Visible = False
                    griditemcode.TextBox1.Text = ""
                    If lbltitle.Text = "Approve Indent" Then
                        MSF.Col = 16
                    Else
                        MSF.Col = 2
                    End If
                Else
                    ' In item-name mode, row Rows-2 ends entry here by sending focus to remarks.
                    ' On the approve screen, the indent text is also copied into the new row's
                    ' cell.
                    If MSF.Row = MSF.Rows - 2 Then
                        dtpmsf.Visible = False
                        txtremarks.Focus()
                        Exit Sub
                    End If
                    If MSF.Row = MSF.Rows - 1 Then
                        MSF.Rows = MSF.Rows + 1
                    End If
                    MSF.Row = MSF.Row + 1
                    dtpmsf.Visible = False
                    griditemname.TextBox1.Text = ""
                    If lbltitle.Text = "Approve Indent" Then
                        MSF.text = txtmsfindent.Text
                        MSF.Col = 16
                    Else
                        MSF.Col = FillColumn.ItemNameForGrid
                    End If
                End If
            End If
            ' The same column-to-editor choice as at the end of FillItem.
            If MSF.Col = 2 Then
                SetATextBox()
            ElseIf MSF.Col = FillColumn.ItemNameForGrid Then
                SetATextBox1()
            ElseIf MSF.Col <> 20 Then
                SetTextBox()
            Else
                SetMaskTextBox()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the caret to the end only when the remarks hold more than three characters; shorter
    ''' text keeps its default selection.
    ''' </summary>
    Private Sub txtremarks_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtremarks.GotFocus
        If txtremarks.TextLength > 3 Then
            txtremarks.Select(txtremarks.Text.Length, 0)
        Else
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Enter goes straight to save when EmpInUser is set; otherwise it asks for the indent-by name.
    ''' </summary>
    Private Sub txtremarks_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtremarks.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If EmpInUser = True Then
                btnsave1.Focus()
            Else
                LBMessage.Text = "Enter The Indent By Name"
                gridtxtindentby.TextBox1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' On the approve screen, any active employee name is accepted. Otherwise the employee must
    ''' belong to the department typed in gridtxtdepartment.
    ''' </summary>
    Private Sub gridtxtindentby_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtindentby.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            If lbltitle.Text = "Approve Indent" Then
                cmd1 = New SqlCommand("SELECT dbo.MstEmp.empnm FROM dbo.MstEmp WHERE MstEmp.Status='Y' and empnm = @EmpName", cn)
            Else
                cmd1 = New SqlCommand("SELECT dbo.MstEmp.empnm FROM dbo.MstGen INNER JOIN dbo.MstEmp ON dbo.MstGen.MstID = dbo.MstEmp.depid WHERE MstEmp.Status='Y' and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.MstGen.Name = @Department and empnm = @EmpName", cn)
                cmd1.Parameters.AddWithValue("@Department", gridtxtdepartment.TextBox1.Text)
            End If
            cmd1.Parameters.AddWithValue("@EmpName", gridtxtindentby.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd1.ExecuteReader
            ' A match sends focus to save. A miss clears the entry, refreshes its list through
            ' gridvis, and keeps focus there.
            If dr.Read Then
                If lbltitle.Text = "Approve Indent" Then
                    LBMessage.Text = "Enter The Approved Date"
                    btnsave1.Focus()
                Else
                    LBMessage.Text = ""
                    btnsave1.Focus()
                End If
            Else
                cn.Close()
                MsgBox("Please Enter The Correct Indent By", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtindentby.TextBox1.Text = ""
                gridtxtindentby.gridvis()
                gridtxtindentby.TextBox1.Focus()
            End If
            cn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Two Enter blocks run one after the other. The first sets the approved date and places the
    ''' item editor on row 1. The second checks the indent date.
    ''' </summary>
    Private Sub dtpicker_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpicker.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' In edit mode with appindoff 1, focus moves to the indent head and the date check is
            ' skipped. Otherwise the approved date copies the indent date when appindoff is 1, or
            ' takes the server date.
            If lblmode.Text = "EDIT MODE" And appindoff = 1 Then
                cmbIndentHead.Focus()
                Exit Sub
            ElseIf appindoff = 1 Then
                dtpickerapproveddt.Text = dtpicker.Text
            Else
                dtpickerapproveddt.Text = VB6.Format(ServerDateTime, "dd/MM/yyyy")
            End If
            LBMessage.Text = ""
            If rbitemcode.Checked = True Then
                MSF.text = griditemcode.TextBox1.Text
                MSF.Row = 1
                MSF.Col = 2
                If Not Panel2.Visible Then g = 1
                v = 1
                Call SetATextBox()
            Else
                MSF.text = griditemname.TextBox1.Text
                MSF.Row = 1
                MSF.Col = FillColumn.ItemNameForGrid
                If Not Panel2.Visible Then g = 1
                v = 1
                Call SetATextBox1()
            End If
        End If
        If Asc(e.KeyChar) = 13 Then
            ' indent_date_check sets datestate, and in edit mode an unchanged date forces it to 2.
            ' A value of 2 exits without moving focus, and 0 or negative moves on. Any other value
            ' keeps focus on the date and reports lastinddate.
            indent_date_check()
            If lblmode.Text = "EDIT MODE" Then
                If dtpicker.Text = OriginalDate Then
                    datestate = 2
                End If
            End If
            If datestate = 2 Then
                Exit Sub
            ElseIf datestate = 0 Then
                If IsIndentHead = True Then
                    cmbIndentHead.Focus()
                Else
                    griditemname.Focus()
                End If
                Exit Sub
            ElseIf datestate < 0 Then
                If IsIndentHead = True Then
                    cmbIndentHead.Focus()
                Else
                    griditemname.Focus()
                End If
                Exit Sub
            Else
                dtpicker.Focus()
                MsgBox("Enter Date is Less Than '" & lastinddate & "' Indent Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the lookup table and field for the indent-by list. Outside the approve screen, the
    ''' query is limited to active employees of the typed department. Single quotes are doubled
    ''' because the name is joined into the SQL text. On the approve screen, DbQuery keeps its
    ''' previous value.
    ''' </summary>
    Private Sub gridtxtindentby_TTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridtxtindentby.TTextChanged
        gridtxtindentby.TabNm = "MstEmp"
        gridtxtindentby.fieldnm = "empnm"
        If lbltitle.Text = "Approve Indent" Then
            Exit Sub
        Else
            gridtxtindentby.DbQuery = "SELECT dbo.MstEmp.empnm FROM dbo.MstGen INNER JOIN dbo.MstEmp ON dbo.MstGen.MstID = dbo.MstEmp.depid WHERE MstEmp.Status='Y' AND dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.MstGen.Name = '" & gridtxtdepartment.TextBox1.Text.Replace("'", "''") & "' Order by dbo.MstEmp.empnm"
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to insert mode with empty entry boxes and remarks.
    ''' </summary>
    Sub clear()
        Dim i As Integer = 1
        txtmsfindent.Text = ""
        txtmsfindent.Visible = False
        txtmsfindent.Enabled = True
        griditemcode.Enabled = True
        griditemname.Enabled = True
        dtpmsf.Text = ""
        dtpmsf.Visible = False
        cmbindenttype.Enabled = False
        gridtxtdepartment.gridvis()
        LBLEFTheadname.Text = ""
        ' Setting Rows to 1 and then 2 drops every data row and leaves the header plus one blank
        ' row.
        MSF.Rows = 1
        MSF.Rows = 2
        griditemcode.TextBox1.Text = ""
        txtmsfindent.Visible = False
        griditemcode.Visible = False
        griditemname.Visible = False
        griditemcode.gridvis()
        griditemname.gridvis()
        griditemname.TextBox1.Text = ""
        txtmsfindent.Text = ""
        txtremarks.Text = ""
        lblmode.Text = "INSERT MODE"
        gridtxtseries.TextBox1.Enabled = True
        txtindentno.Enabled = True
        LBMessage.Text = "Enter The Department"
        LBLEFTINFO.Text = ""
        chkDeleteRow.Checked = False
        ' With EmpInUser set, department and indent-by keep their values and focus goes to the
        ' series. Otherwise both are cleared and the department gets focus.
        If EmpInUser = True Then
            gridtxtseries.TextBox1.Focus()
        Else
            gridtxtdepartment.TextBox1.Text = ""
            gridtxtindentby.TextBox1.Text = ""
            gridtxtindentby.gridvis()
            gridtxtdepartment.TextBox1.Focus()
        End If

        If flagapproveindent = 1 Then
            dtpickerapproveddt.Value = CDate(ServerDateTime)
        End If

    End Sub

    ''' <summary>
    ''' The next number is the maximum CdIndNo plus one, among rows with IsEditDel 'C' for this
    ''' series and branch; for example, a maximum of 41 gives 42. A NULL maximum, when no such
    ''' indent exists, gives 1. A Nothing branchno is sent as an empty string.
    ''' </summary>
    Sub incrindentno()
        cmd1 = New SqlCommand("select max(CdIndNo) from TrnIndent where Series=@Series and IsEditDel='C' and branchno=@BranchNo", cn)
        cmd1.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
        cmd1.Parameters.AddWithValue("@BranchNo", If(branchno, ""))
        ' Opens without closing first, so the shared connection must be closed when this is
        ' called.
        cn.Open()
        dr = cmd1.ExecuteReader
        If dr.Read Then
            If Not Convert.ToString(dr.GetValue(0)) = " " And dr.IsDBNull(0) = False Then
                txtindentno.Text = CStr(dr.GetInt64(0) + 1)
            Else : txtindentno.Text = 1
            End If
        End If
        cn.Close()
    End Sub


End Class
End Namespace
