' Handles Enter-key navigation and validation for a flex-grid indent entry form. A floating editor
' moves across grid columns 6, 13, 16 and 18 and then on to the next row, and the path depends on
' whether lbltitle reads "Indent" or "Approve Indent". On the indent-quantity column it checks the
' item's stock and maximum quantity in MstItm. When Budget001 is 1 it also totals column 15 over
' the rows and passes that total to ChkBud, which compares it with the department's monthly indent
' budget. The two lookup-grid handlers turn an item number into a name, or a name into a number,
' and several methods share the form-level cn, cmd1 and dr objects.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.ControlChars
Imports MSFlexGridLib
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_Indent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 0 when the budget for the month is zero or less, or when spending plus Amt fits
    ''' within it. It returns 1 when saved spending already exceeds the budget, and 2 when adding
    ''' Amt would exceed it, after showing the remaining amount. For example, with a budget of 1000,
    ''' spending of 700 and Amt of 400, the first test gives 0, then 1100 &gt; 1000 gives 2 and the
    ''' message shows 300.
    ''' </summary>
    Private Function ChkBud(ByVal Amt As Double) As Integer
        Dim mnth As Integer
        ' Month and year both come from dtpicker, so the budget row and the spending sum cover the
        ' same calendar month.
        mnth = CInt(VB6.Format(dtpicker.Text, "mm"))
        Dim Tmp_Sql As String
        Dim Tmp_Amt As Double
        Dim Tmp_AmtSpent As Double
        ' Only budget rows of type 'IND' with IsEditDel 'C' count, matched by the department name
        ' typed in gridtxtdepartment, with single quotes doubled.
        Tmp_Sql = "SELECT isnull(TrnBudget.Amt,0) as Amt FROM TrnBudget INNER JOIN MstGen ON TrnBudget.Dept = MstGen.MstID " & _
        "WHERE TrnBudget.Type = 'IND' AND MstGen.MstName = 'DEPARTMENT' AND MstGen.Name = '" & gridtxtdepartment.TextBox1.Text.Trim().Replace("'", "''") & _
        "' AND TrnBudget.IsEditDel = 'C' AND month(TrnBudget.[Mnth/Yr]) = " & mnth & " AND year(TrnBudget.[Mnth/Yr]) = " & CInt(VB6.Format(dtpicker.Text, "yyyy")) & ""
        Tmp_Amt = CmdExeScalar(Tmp_Sql, "")

        ' Adds up the line amounts of every committed indent for this department in the month;
        ' grouping by department yields one row.
        Tmp_Sql = "SELECT isnull(SUM(TrnIndentL.Amount),0) AS Amount FROM TrnIndent INNER JOIN TrnIndentL ON TrnIndent.EntNo = TrnIndentL.EntNo INNER JOIN " & _
            "MstGen ON TrnIndent.CdDept = MstGen.MstID WHERE (TrnIndent.IsEditDel = 'C') AND (MstGen.MstName = 'DEPARTMENT') AND (MstGen.Name = '" & gridtxtdepartment.TextBox1.Text.Trim().Replace("'", "''") & "') AND " & _
            "(MONTH(TrnIndent.IndDate) = " & mnth & ") AND (YEAR(TrnIndent.IndDate) = " & CInt(VB6.Format(dtpicker.Text, "yyyy")) & ") " & _
            "GROUP BY TrnIndent.CdDept, MstGen.Name, MstGen.MstName"
        Tmp_AmtSpent = CmdExeScalar(Tmp_Sql, "")

        ChkBud = 0
        ' A budget of zero or less turns the check off, so the result stays 0.
        If Tmp_Amt > 0 Then
            If Tmp_AmtSpent > Tmp_Amt Then
                ChkBud = 1
            Else
                ChkBud = 0
            End If
            If ChkBud = 0 Then
                ' Amt is added on top of spending already saved, so a caller passing a grid total
                ' counts those rows in addition to the stored indents.
                If Tmp_AmtSpent + Amt > Tmp_Amt Then
                    ChkBud = 2
                    MsgBox("You can not enter Total Amount more than " & (Tmp_Amt - Tmp_AmtSpent).ToString, MsgBoxStyle.Critical, devlop)
                End If
            End If
        End If
        Return ChkBud
    End Function
    ''' <summary>
    ''' Only Enter (code 13) does anything. The editor's text is written into the current cell, then
    ''' the current column's checks run and the column or row moves, and finally an editor suited to
    ''' the new column is placed.
    ''' </summary>
    Private Sub txtmsfindent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmsfindent.KeyPress
        Dim Amt As Double
        Dim Balamt As Double
        ' Each typed key is passed through onlynum, and the returned code replaces the typed
        ' character.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        Dim maxqty As Double
        Dim minqty As Double
        Dim ress As Double
        Dim resp As Double

        If Asc(e.KeyChar) = 13 Then
            ' The cell is written before validation so that the checks below read the newly typed
            ' quantity from TextMatrix.
            MSF.Text = txtmsfindent.Text

            ' From column 6 the cursor jumps to the quantity column, 13 when indenting or 16 when
            ' approving; any other title leaves the column unchanged.
            If MSF.Col = 6 Then
                If lbltitle.Text = "Indent" Then
                     MSF.Col = 13

                ElseIf lbltitle.Text = "Approve Indent" Then
                    MSF.Col = 16
                End If

            ElseIf MSF.Col = 13 Then


                ' An empty quantity stops here with the editor still on column 13.
                If (MSF.TextMatrix(MSF.Row, 13) = "") Then
                    MsgBox("Please Enter The Indent Qty")
                    Exit Sub
                End If
                If lbltitle.Text = "Indent" Then
                    Dim MinQty1, MaxQty1 As Double
                    MinQty1 = 0 : MaxQty1 = 0 : Balamt = 0
                    Amt = Val(MSF.TextMatrix(MSF.Row, 13))

                    ' Looks up the item named in griditemname among active, approved items. Column
                    ' 5 (PurUnitStock) is used as stock and column 6 (MaxQty) as the maximum.
                    cmd1 = New SqlCommand("SELECT dbo.MstItm.ItemNo, dbo.MstGen.Name, dbo.MstItm.CdItem, dbo.MstItm.Unit,MstGen_1.Det2Eng,dbo.MstItm.PurUnitStock,dbo.MstItm.MaxQty,dbo.MstItm.Rate,MstItm.MaxQtyZero FROM dbo.MstItm INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN dbo.MstGen MstGen_1 ON dbo.MstItm.ItPGrCd = MstGen_1.MstID" & _
                " WHERE dbo.MstItm.ItemNmE = @ItemNmE AND dbo.MstGen.MstName = 'UNIT' AND dbo.MstItm.Data = 'ITM' AND MstGen_1.MstName = 'PRODUCT GROUP' AND MstItm.ChkActInact=0 and MstItm.Approve='1' ", cn)
                    cmd1.Parameters.AddWithValue("@ItemNmE", griditemname.TextBox1.Text)
                    ' cn is closed before it is reopened so that ExecuteReader starts on a freshly
                    ' opened connection.
                    cn.Close()
                    If cn.State = ConnectionState.Closed Then
                        cn.Open()
                    End If
                    dr = cmd1.ExecuteReader
                    If dr.Read Then
                        ' A stock value that is blank or null counts as 0; the maximum below is
                        ' treated the same way.
                        If (Not Convert.ToString(dr.GetValue(5)) = " ") And Not dr.IsDBNull(5) Then
                            MinQty1 = dr.GetDouble(5)

                        Else

                            MinQty1 = 0
                        End If
                        If (Not Convert.ToString(dr.GetValue(6)) = " ") And Not dr.IsDBNull(6) Then
                            MaxQty1 = dr.GetDouble(6)

                        Else

                            MaxQty1 = 0
                        End If
                        Dim MaxQtyZero As Boolean = False
                        If Not (IsDBNull(dr.Item("MaxQtyZero"))) Then
                            MaxQtyZero = CType(dr.Item("MaxQtyZero"), Boolean)
                        End If
                        ' And binds tighter than Or, so the limit applies when MaxQty1 is nonzero,
                        ' or when EnggOff is 0 and MaxQtyZero is set. For example, with a maximum
                        ' of 100 and stock of 60, Balamt is 40, so entering 50 shows the message
                        ' and sends the editor back to column 13.
                        If MaxQty1 <> 0 Or MaxQty1 <> 0 Or EnggOff = 0 And MaxQtyZero = True Then
                            Balamt = MaxQty1 - MinQty1
                            If Amt > Balamt Then
                                MsgBox("You can enter " & Balamt & " Qty Maximum Qty= " & MaxQty1 & " And Stock Qty = " & MinQty1, MsgBoxStyle.Critical)
                                MSF.Row = MSF.Row
                                MSF.Col = 13
                                SetTextBox()
                                Exit Sub
                            End If
                        End If

                    End If
                End If
                ' When columns 5 and 6 hold the same text, column 7 gets the quantity unchanged.
                ' Otherwise column 7 gets the quantity divided by column 3, rounded to two places,
                ' so 25 / 10 gives "2.50", stored in the Double resp as 2.5 and shown as "2.5".
                If MSF.TextMatrix(MSF.Row, 5) = MSF.TextMatrix(MSF.Row, 6) Then


                    ress = Val(MSF.TextMatrix(MSF.Row, 13))
                    MSF.TextMatrix(MSF.Row, 7) = ress.ToString
                    MSF.Col = 18

                Else

                    maxqty = Val(MSF.TextMatrix(MSF.Row, 3))
                    minqty = Val(MSF.TextMatrix(MSF.Row, 13))

                    If maxqty <> 0 Or maxqty <> 0 Then
                        resp = Format(Val(minqty / maxqty), "0.00")
                        MSF.TextMatrix(MSF.Row, 7) = resp.ToString()
                    Else
                        ' A zero in column 3 would divide by zero, so column 7 is set to 0
                        ' instead.
                        MSF.TextMatrix(MSF.Row, 7) = 0
                    End If
                    MSF.Col = 18


                End If
                Dim Amt_Tot As Double = 0
                ' Row 0 is the header, so the sum starts at row 1 and skips blank cells; CDbl
                ' raises an error on text that is not numeric.
                For i As Integer = 1 To MSF.Rows - 1
                    If IsDBNull(MSF.TextMatrix(i, 15)) = False And MSF.TextMatrix(i, 15) <> "" Then
                        Amt_Tot = Amt_Tot + CDbl(MSF.TextMatrix(i, 15))
                    End If
                Next
                ' A result of 2 has already shown its own message inside ChkBud, so only 1 is
                ' reported here; both send the editor back to column 13.
                If Budget001 = 1 Then
                    ChkBud_Val = ChkBud(Amt_Tot)
                    If ChkBud_Val > 0 Then
                        If ChkBud_Val = 1 Then
                            MsgBox("You can not enter Total Amount more than that Department of Indent Budget", MsgBoxStyle.Critical)
                        End If
                        MSF.Row = MSF.Row
                        MSF.Col = 13
                        SetTextBox()
                        Exit Sub
                    End If
                End If

            ElseIf MSF.Col = 16 Then


                ' A blank approved quantity is refused when approving; in any other mode it is
                ' filled in as 0.
                If (MSF.TextMatrix(MSF.Row, 16) = "") Then
                    If lbltitle.Text = "Approve Indent" Then

                        MsgBox("Blank Not Allow")
                        Exit Sub
                    Else
                        MSF.TextMatrix(MSF.Row, 16) = 0
                    End If
                End If


                Dim indentqty As Double

                indentqty = Val(MSF.TextMatrix(MSF.Row, 13))

                ' Under Option Strict Off, the cell text is converted to a number for this
                ' comparison. An approved quantity above the indent quantity clears the editor and
                ' keeps the cursor in column 16.
                If MSF.TextMatrix(MSF.Row, 16) > indentqty Then

                    MsgBox("You Can't Enter More Than IndentQty", MsgBoxStyle.OkOnly, MsgTitle)
                    txtmsfindent.Text = ""
                    Exit Sub
                Else

                    MSF.Col = 18


                End If


            ElseIf MSF.Col = 18 Then
                ' Column 18 ends a row: the editor is hidden and the cursor moves to the next row,
                ' with a row added first when the cursor sits on the last row.
                txtmsfindent.Visible = False
                If lbltitle.Text = "Approve Indent" Then

                    Dim left1 As Integer
                    left1 = MSF.Left + (MSF.CellLeft / 15)
                    lblitemnm.Text = MSF.TextMatrix(MSF.Row, FillColumn.ItemNameForGrid)
                    ' When approving, reaching the second-to-last row ends row entry and moves
                    ' focus to the remarks box.
                    If MSF.Row = MSF.Rows - 2 Then
                        dtpmsf.Visible = False
                        txtremarks.Focus()
                        lblitemnm.Text = ""
                        Exit Sub
                    End If

                    ' The rbitemcode option picks where the next row starts: the item-code column
                    ' 2 or the item-name column. When approving, it always starts at column 16.
                    If rbitemcode.Checked = True Then

                        If MSF.Row = MSF.Rows - 1 Then
                            MSF.Rows = MSF.Rows + 1
                        End If
                        MSF.Row = MSF.Row + 1
                        txtmsfindent.Visible = False
                        griditemcode.TextBox1.Text = ""
                        If lbltitle.Text = "Approve Indent" Then
                            MSF.Col = 16
                        Else
                            MSF.Col = 2
                        End If
                    Else
                        If MSF.Row = MSF.Rows - 2 Then
                            dtpmsf.Visible = False
                            txtremarks.Focus()
                            lblitemnm.Text = ""
                            Exit Sub
                        End If
                        If MSF.Row = MSF.Rows - 1 Then
                            MSF.Rows = MSF.Rows + 1
                        End If
                        MSF.Row = MSF.Row + 1
                        dtpmsf.Visible = False
                        griditemname.TextBox1.Text = ""
                        If lbltitle.Text = "Approve Indent" Then
                            MSF.Text = txtmsfindent.Text
                            MSF.Col = 16
                        Else
                            MSF.Col = FillColumn.ItemNameForGrid
                        End If

                    End If
                Else

                    ' In indent mode, v keeps the new row number and the next row opens on its
                    ' item code or item name.
                    If rbitemcode.Checked = True Then
                        If MSF.Row = MSF.Rows - 1 Then
                            MSF.Rows = MSF.Rows + 1
                        End If
                        MSF.Row = MSF.Row + 1
                        dtpmsf.Visible = False
                        v = MSF.Row
                        MSF.Col = 2
                    Else
                        If MSF.Row = MSF.Rows - 1 Then
                            MSF.Rows = MSF.Rows + 1
                        End If
                        MSF.Row = MSF.Row + 1
                        dtpmsf.Visible = False
                        v = MSF.Row
                        MSF.Col = FillColumn.ItemNameForGrid
                    End If
                End If

            End If
            ' The editor is chosen by whatever column the steps above left current, including when
            ' no move happened. Column 2 gets the code picker, the item-name column gets the name
            ' picker, column 20 gets the masked box, and any other column gets the plain textbox.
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
    Private Sub Panel6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Me.Panel6)
    End Sub
    ''' <summary>
    ''' Hiding the floating editors when they lose focus keeps them from staying drawn over the
    ''' grid.
    ''' </summary>
    Private Sub txtmsfindent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmsfindent.Leave
        txtmsfindent.Visible = False
    End Sub
    Private Sub griditemcode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles griditemcode.Leave
        griditemcode.Visible = False
    End Sub
    Private Sub griditemname_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles griditemname.Leave
        griditemname.Visible = False
    End Sub
    ''' <summary>
    ''' Enter on the approval date moves focus on to the remarks and updates the status prompt.
    ''' </summary>
    Private Sub dtpickerapproveddt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpickerapproveddt.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Remarks"
            txtremarks.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Shows "number - name" in LBLEFTINFO for the highlighted item code. A department must be
    ''' entered first; otherwise, in insert mode only, the user is prompted and focus returns to the
    ''' department box.
    ''' </summary>
    Private Sub griditemcode_TGridCurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles griditemcode.TGridCurrentCellChanged
        Dim ItemNmE As String = ""
        Dim itemno As String = ""
        If Not gridtxtdepartment.TextBox1.Text = "" Then
            Dim rowIndex As Integer
            ' The cell's text form is "DataGridViewTextBoxCell { ColumnIndex=0, RowIndex=N }", so
            ' the row index starts at position 50. A length of 53 means a one-digit index and 54 a
            ' two-digit one. For any other length, the cell's RowIndex is used.
            If griditemcode.DataGridView1.CurrentCell.ToString.Length = 53 Then
                rowIndex = griditemcode.DataGridView1.CurrentCell.ToString.Substring(50, 1)
            ElseIf griditemcode.DataGridView1.CurrentCell.ToString.Length = 54 Then
                rowIndex = griditemcode.DataGridView1.CurrentCell.ToString.Substring(50, 2)
            Else
                rowIndex = griditemcode.DataGridView1.CurrentCell.RowIndex
            End If
            If rowIndex >= 0 Then
                ' A DBNull item number in the first cell leaves the label unchanged.
                If griditemcode.DataGridView1.Rows(rowIndex).Cells(0).Value.Equals(DBNull.Value) Then
                    Exit Sub
                End If
                itemno = CType(griditemcode.DataGridView1.Rows(rowIndex).Cells(0).Value, String)
                ' When no item matches, ItemNmE stays empty and the label reads "number - ".
                cmd1 = New SqlCommand("select ItemNmE from mstitm where ItemNo=@ItemNo and mstitm.data='ITM'", cn)
                cmd1.Parameters.AddWithValue("@ItemNo", itemno)
                cn.Close()

                cn.Open()
                dr = cmd1.ExecuteReader
                If dr.Read Then
                    ItemNmE = dr.GetString(0)
                End If
                cn.Close()
                LBLEFTINFO.Text = itemno & " - " & ItemNmE
            End If
        Else
            If lblmode.Text = "INSERT MODE" Then
                MsgBox("Please Enter The Department !!!", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtdepartment.TextBox1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the item-code handler in reverse: the highlighted item name is looked up to find its
    ''' ItemNo, and both are shown in LBLEFTINFO.
    ''' </summary>
    Private Sub griditemname_TGridCurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles griditemname.TGridCurrentCellChanged
        Dim ItemNmE As String = ""
        Dim itemno As String = ""
        If Not gridtxtdepartment.TextBox1.Text = "" Then
            Dim rowIndex As Integer
            ' Works out the row index the same way as the item-code handler, from the length and
            ' text of CurrentCell.ToString.
            If griditemname.DataGridView1.CurrentCell.ToString.Length = 53 Then
                rowIndex = griditemname.DataGridView1.CurrentCell.ToString.Substring(50, 1)
            ElseIf griditemname.DataGridView1.CurrentCell.ToString.Length = 54 Then
                rowIndex = griditemname.DataGridView1.CurrentCell.ToString.Substring(50, 2)
            Else
                rowIndex = griditemname.DataGridView1.CurrentCell.RowIndex
            End If
            If rowIndex >= 0 Then
                If griditemname.DataGridView1.Rows(rowIndex).Cells(0).Value.Equals(DBNull.Value) Then
                    Exit Sub
                End If
                ItemNmE = CType(griditemname.DataGridView1.Rows(rowIndex).Cells(0).Value, String)
                cmd1 = New SqlCommand("select ItemNo from mstitm where ItemNmE=@ItemNmE and mstitm.data='ITM'", cn)
                cmd1.Parameters.AddWithValue("@ItemNmE", ItemNmE)
                cn.Close()

                cn.Open()
                dr = cmd1.ExecuteReader
                If dr.Read Then
                    itemno = dr.GetString(0)
                End If
                cn.Close()
                LBLEFTINFO.Text = itemno & " - " & ItemNmE
            End If
        Else
            If lblmode.Text = "INSERT MODE" Then
                MsgBox("Please Enter The Department !!!", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtdepartment.TextBox1.Focus()
            End If
        End If
    End Sub


End Class
End Namespace
