' Loads the pending lines of the checked purchase orders or gate passes into the MSF grid, checks
' the received-by name against active employees, sets toolbar tooltips and wraps INI file reads
' and writes. Pressing space in CheckedListBox1 calls FillMSF, which checks that at least one item
' is checked, resets the grid for the current mode and type, and then calls buildmsf. buildmsf
' builds a SQL filter from the checked item text, runs the query and writes one grid row per
' result into fixed columns. Pressing Enter in the list or in the received-by box moves focus on
' toward the transport name, expenses or save. The code shares the form's sql, cmd, cn, dr, dr5,
' hfqry1 and entno fields with the rest of Frm_MIN, and its direct queries close and reopen cn
' before reading.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient 'use sql client if sql server is used
Imports System.Data.OleDb
Imports System.Drawing.Color
Namespace Inventory
Partial Public Class Frm_MIN
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Refreshes the grid from the checked list. With nothing checked it shows a message, trims MSF
    ''' back to its first row and returns. Under Option Strict Off the string count is compared
    ''' numerically with 0.
    ''' </summary>
    Private Sub FillMSF()
        Dim TotRec As String
        TotRec = CheckedListBox1.CheckedItems.Count.ToString
        If TotRec = 0 Then
            MsgBox("Please Atleast Check One Indent No for Create A PO", MsgBoxStyle.OkOnly, MsgTitle)
            If MSF.Rows > 1 Then MSF.Rows = 1
            CheckedListBox1.Focus()
            Exit Sub
        End If
        ' Only Purchase Order, Gate Pass and edit mode rebuild the grid. Direct and Direct Stock
        ' in insert mode leave MSF as it is.
        If lblmode.Text = "INSERT MODE" Then
            If cmbtype.Text = "Direct" Or cmbtype.Text = "Direct Stock" Then

            ElseIf cmbtype.Text = "Purchase Order" Then
                ' Setting Rows to 1 and then to 2 drops every data row and leaves one empty row
                ' for buildmsf to fill.
                MSF.Rows = 1
                MSF.Rows = 2
                buildmsf()
            ElseIf cmbtype.Text = "Gate Pass" Then
                ' Gate Pass sets Rows to 2 without first dropping to 1, so rows past the second
                ' are removed and row 1 stays until buildmsf writes over it.
                MSF.Rows = 2
                buildmsf()
                txttransname.Focus()
            End If
        ElseIf lblmode.Text = "EDIT MODE" Then
            MSF.Rows = 1
            MSF.Rows = 2
            buildmsf()
        End If
        CheckedListBox1.Focus()
    End Sub
    ''' <summary>
    ''' Fills MSF from the database for the current cmbtype. Writes start at MSF.Row, and each
    ''' result row adds a grid row and moves Row forward, so the last grid row is left empty. Types
    ''' other than Purchase Order and Gate Pass write nothing.
    ''' </summary>
    Private Sub buildmsf()
        Dim idealcount As Integer
        Dim cnt As Integer
        Dim RecCount As Integer
        Dim I, Sno As Integer
        Sno = 0
        Dim strSAL As String = ""
        Dim code As Object = ""
        Dim det2 As String
        Dim ItemCount As Object = 0
        ' The counts go through ToString and back to Integer by implicit conversion under Option
        ' Strict Off.
        RecCount = CheckedListBox1.Items.Count.ToString
        Dim TotRec As Integer
        TotRec = CheckedListBox1.CheckedItems.Count.ToString
        Dim MyDoubVar As Double = 0
        Dim MyVar As Integer
        If cmbtype.Text = "Purchase Order" Then
            If TotRec = 0 Then
                MSF.Rows = 1
                MSF.Rows = 2
                MsgBox("Please Checked Atleast One Indent No.", MsgBoxStyle.OkOnly, MsgTitle)
                CheckedListBox1.Focus()
                If MSF.Rows > 1 Then MSF.Rows = 1
                Exit Sub
            End If
            Dim qry1 As String
            Dim qrydis3() As String
            Dim qrydis4 As String
            Dim qrydis5() As String
            Dim qrydis6 As String

            I = 0
            cnt = 0
            idealcount = 0
            ' hfqry1 is cleared here, so the first block always opens with WHERE on CdPoNo and the
            ' second always appends AND on Series.
            hfqry1 = ""
            Dim totalitem As String
            If hfqry1 = "" Then
                qry1 = "  where dbo.TrnPurchaseOrder.CdPoNo in("
            Else
                qry1 = "  where dbo.TrnPurchaseOrder.CdPoNo in("
            End If
            ' Each list item is read as "Series PoNo" split on a space, and index 1 is the PO
            ' number. An item with no space makes index 1 throw. Single quotes are doubled so the
            ' value stays inside its SQL literal. Example: checked "PO 12" and "PO 15" build
            ' in('12','15', before trimming.
            For I = 0 To RecCount - 1
                If I <= RecCount Then
                    If (CheckedListBox1.GetItemChecked(I)) = True Then
                        qrydis5 = CheckedListBox1.Items(I).ToString.Split(New Char() {" "c})
                        qrydis6 = qrydis5(1)
                        totalitem = qrydis6
                        If hfqry1 = "" Then qry1 = qry1 & "'" & Replace(Trim(totalitem), "'", "''") & "'," Else qry1 = qry1 & "'" & Replace(Trim(totalitem), "'", "''") & "',"
                    Else
                    End If
                End If
            Next
            If CheckedListBox1.CheckedItems.Count > 0 Then
                ' Removes the trailing comma and closes the list, giving in('12','15' ). The guard
                ' on the checked count means an empty in( ) is never appended.
                qry1 = Microsoft.VisualBasic.Left(qry1, Len(qry1) - 1)
                qry1 = qry1 & " )"
                hfqry1 = hfqry1 & qry1
            End If

            ' hfqry1 already holds the PO filter at this point, so this takes the AND form.
            ' Example result: where dbo.TrnPurchaseOrder.CdPoNo in('12','15' ) AND
            ' dbo.TrnPurchaseOrder.Series in('PO','PO' ).
            If hfqry1 = "" Then
                qry1 = "  where dbo.TrnPurchaseOrder.Series in("
            Else
                qry1 = "  AND dbo.TrnPurchaseOrder.Series in("
            End If

            ' The same split is reused, and here index 0, the series, is taken.
            For I = 0 To RecCount - 1
                If I <= RecCount Then
                    If (CheckedListBox1.GetItemChecked(I)) = True Then
                        qrydis3 = CheckedListBox1.Items(I).ToString.Split(New Char() {" "c})
                        qrydis4 = qrydis3(0)
                        totalitem = qrydis4
                        If hfqry1 = "" Then qry1 = qry1 & "'" & Replace(Trim(totalitem), "'", "''") & "'," Else qry1 = qry1 & "'" & Replace(Trim(totalitem), "'", "''") & "',"
                    Else
                    End If
                End If
            Next
            If CheckedListBox1.CheckedItems.Count > 0 Then
                qry1 = Microsoft.VisualBasic.Left(qry1, Len(qry1) - 1)
                qry1 = qry1 & " )"
                hfqry1 = hfqry1 & qry1
            End If
            ' Both SELECTs keep only lines where the ordered quantity minus the received quantity
            ' is positive, on confirmed headers (IsEditDel 'C') of the current branch. They sum
            ' PendMIN1, rounded to three decimals, per group. With cbimtoimvat checked, the
            ' MstTaxL join adds TaxRate and Cess at ordinals 12 and 13 and moves DisPer to 14.
            ' Otherwise DisPer is ordinal 12.
            If cbimtoimvat.Checked = True Then
                If lblmode.Text = "INSERT MODE" Then
                    sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, TrnPurchaseOrder.Series, TrnPurchaseOrder.CdPoNo, " & _
                          "SUM(ROUND(TrnPOL.PendMIN1,3)) AS PendingMIN, TrnPOL.Rate, TrnPurchaseOrder.EntNo, MstGen_1.Name AS PurUnit, MstItm.Unit, " & _
                          "MstGen.Name AS Loc, TrnPOL.Disc, TrnPOL.Amt, MstTaxL.TaxRate, MstTaxL.Cess,TrnPOL.DisPer " & _
                          "FROM TrnPOL INNER JOIN TrnPurchaseOrder ON TrnPOL.EntNo = TrnPurchaseOrder.EntNo " & _
                          "INNER JOIN MstItm ON TrnPOL.CdItem = MstItm.CdItem " & _
                          "INNER JOIN MstGen ON MstItm.LocNm = MstGen.MstID " & _
                          "INNER JOIN MstGen MstGen_1 ON MstItm.PurchaseUnit = MstGen_1.MstID " & _
                          "INNER JOIN MstTaxL ON MstItm.ItTxCd = MstTaxL.CdTax " & _
                          hfqry1 & " AND (TrnPOL.POQty-isnull(TrnPOL.RRecQty,0)) <> 0 And (TrnPOL.POQty-isnull(TrnPOL.RRecQty,0)) > 0 " & _
                          " AND TrnPurchaseOrder.IsEditDel = 'C' AND MstGen.MstName = 'LOCATION' AND MstGen_1.MstName = 'UNIT'" & _
                          " And TrnPurchaseOrder.Branchno='" & branchno.ToString & "'" & _
                          " GROUP BY MstItm.ItemNo, MstItm.ItemNmE, TrnPurchaseOrder.Series, TrnPurchaseOrder.CdPoNo, TrnPOL.Rate, TrnPurchaseOrder.EntNo, MstGen.Name, MstGen_1.Name, MstItm.Unit, TrnPOL.Disc, MstTaxL.TaxRate, MstTaxL.Cess,TrnPOL.Amt ,TrnPOL.DisPer"
                Else
                End If
            Else
                If lblmode.Text = "INSERT MODE" Then
                    sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, TrnPurchaseOrder.Series, TrnPurchaseOrder.CdPoNo, " & _
                           "SUM(ROUND(TrnPOL.PendMIN1,3)) AS PendingMIN, TrnPOL.Rate, TrnPurchaseOrder.EntNo, MstGen_1.Name AS PurUnit, MstItm.Unit," & _
                           " MstGen.Name AS Loc, TrnPOL.Disc,TrnPOL.Amt,TrnPOL.DisPer" & _
                           " FROM TrnPOL INNER JOIN TrnPurchaseOrder ON TrnPOL.EntNo = TrnPurchaseOrder.EntNo" & _
                           " INNER JOIN MstItm ON TrnPOL.CdItem = MstItm.CdItem INNER JOIN MstGen ON MstItm.LocNm = MstGen.MstID" & _
                           " INNER JOIN MstGen MstGen_1 ON MstItm.PurchaseUnit = MstGen_1.MstID " & _
                           hfqry1 & " AND (TrnPOL.POQty-isnull(TrnPOL.RRecQty,0)) <> 0 " & _
                             "And (TrnPOL.POQty-isnull(TrnPOL.RRecQty,0)) > 0 AND TrnPurchaseOrder.IsEditDel = 'C' AND MstGen.MstName = 'LOCATION' AND MstGen_1.MstName = 'UNIT' " & _
                             "And TrnPurchaseOrder.Branchno='" & branchno.ToString & "'" & _
                             " GROUP BY MstItm.ItemNo, MstItm.ItemNmE, TrnPurchaseOrder.Series, TrnPurchaseOrder.CdPoNo, TrnPOL.Rate, TrnPurchaseOrder.EntNo, MstGen.Name," & _
                             " MstGen_1.Name, MstItm.Unit, TrnPOL.Disc,TrnPOL.Amt,TrnPOL.DisPer "
                Else
                End If
            End If
            ' Closing first lets the shared connection reopen whether or not it was left open.
            ' Calling Open on an already open SqlConnection throws.
            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            ' Column map per row: serial to 0, ItemNo to 2, name to 4, "Series PoNo" to 16, rate
            ' to 17, pending quantity to 18, 20, 22 and 46, purchase unit to 6, unit to 10,
            ' location to 14, net rate to 24, EntNo to 50.
            While dr.Read()
                ItemCount = ItemCount + 1
                Sno = Sno + 1
                MSF.TextMatrix(MSF.Row, 0) = Sno.ToString
                ' Convert.ToString of DBNull gives an empty string, and And evaluates both sides.
                ' So a null column fails the IsDBNull test, a single-space value fails the first
                ' test, and a skipped column leaves its grid cell unchanged.
                If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                    det2 = dr.GetString(0)
                    MSF.TextMatrix(MSF.Row, 2) = det2.ToString
                Else
                    det2 = ""
                End If
                If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                    det2 = dr.GetString(1)
                    MSF.TextMatrix(MSF.Row, 4) = det2.ToString
                Else
                    det2 = ""
                End If
                If Convert.ToString(dr.GetValue(2)) <> " " And Not IsDBNull(dr.GetValue(2)) Then
                    det2 = dr.GetString(2)
                Else
                    det2 = ""
                End If
                If Convert.ToString(dr.GetValue(3)) <> " " And Not IsDBNull(dr.GetValue(3)) Then
                    ' CdPoNo is read as a 64-bit integer and joined to the series with a space,
                    ' for example "PO 12". This is the same form as the list items.
                    det2 = det2 & " " & dr.GetInt64(3).ToString
                Else
                    det2 = det2 & " "
                End If
                MSF.TextMatrix(MSF.Row, 16) = det2.ToString

                If Convert.ToString(dr.GetValue(4)) <> " " And Not IsDBNull(dr.GetValue(4)) Then
                    MyDoubVar = dr.GetDouble(4)
                    MSF.TextMatrix(MSF.Row, 18) = MyDoubVar.ToString
                    MSF.TextMatrix(MSF.Row, 20) = MyDoubVar.ToString
                    MSF.TextMatrix(MSF.Row, 22) = MyDoubVar.ToString
                    MSF.TextMatrix(MSF.Row, 46) = MyDoubVar.ToString
                Else
                    det2 = ""
                End If
                If Convert.ToString(dr.GetValue(5)) <> " " And Not IsDBNull(dr.GetValue(5)) Then
                    det2 = dr.GetDouble(5)
                    MSF.TextMatrix(MSF.Row, 17) = det2.ToString
                Else
                    det2 = ""
                End If
                If Convert.ToString(dr.GetValue(6)) <> " " And Not IsDBNull(dr.GetValue(6)) Then
                    ' entno is a form field. After the loop it holds the last row's EntNo, or 0 if
                    ' that row's value was null.
                    entno = dr.GetInt64(6)
                    MSF.TextMatrix(MSF.Row, 50) = entno.ToString
                Else
                    entno = 0
                End If
                If Convert.ToString(dr.GetValue(7)) <> " " And Not IsDBNull(dr.GetValue(7)) Then

                    det2 = dr.GetString(7)
                    MSF.TextMatrix(MSF.Row, 6) = det2.ToString
                Else
                    det2 = ""
                End If
                If Convert.ToString(dr.GetValue(8)) <> " " And Not IsDBNull(dr.GetValue(8)) Then
                    det2 = dr.GetString(8)
                    MSF.TextMatrix(MSF.Row, 10) = det2.ToString
                Else
                    det2 = ""
                End If
                If Convert.ToString(dr.GetValue(9)) <> " " And Not IsDBNull(dr.GetValue(9)) Then
                    det2 = dr.GetString(9)
                    MSF.TextMatrix(MSF.Row, 14) = det2.ToString
                Else
                    det2 = ""
                End If
                If Convert.ToString(dr.GetValue(10)) <> " " And Not IsDBNull(dr.GetValue(10)) Then
                    ' Disc is converted to Integer implicitly, and a null counts as 0. Only a
                    ' positive discount takes the DisPer path below.
                    MyVar = dr(10)
                Else
                    MyVar = 0
                End If
                If MyVar > 0 Then
                    If Convert.ToString(dr.GetValue(11)) <> " " And Not IsDBNull(dr.GetValue(11)) Then
                        Dim netamt, MyAmt As Double
                        MyAmt = dr.GetDouble(If(cbimtoimvat.Checked, 14, 12))
                        'compute discount on amount
                        netamt = dr.GetDouble(5)
                        ' DisPer is treated as a percentage of the rate. Example: rate 200 with
                        ' 5 gives 10 off, so 190 goes into column 24.
                        MyAmt = (netamt * MyAmt) / 100
                        netamt = netamt - MyAmt
                        MSF.TextMatrix(MSF.Row, 24) = netamt
                    Else
                        det2 = ""
                    End If
                Else
                    ' With no discount, column 24 gets the plain rate, so it always holds the rate
                    ' to charge.
                    If Convert.ToString(dr.GetValue(5)) <> " " And Not IsDBNull(dr.GetValue(5)) Then
                        det2 = dr.GetDouble(5)
                        MSF.TextMatrix(MSF.Row, 24) = det2.ToString
                    Else
                        det2 = ""
                    End If
                End If

                ' The tax ordinals exist only in the VAT query. Without the checkbox, ordinal 12
                ' is DisPer, so these reads are skipped.
                If cbimtoimvat.Checked = True Then
                    If Convert.ToString(dr.GetValue(12)) <> " " And Not IsDBNull(dr.GetValue(12)) Then
                        det2 = dr.GetDouble(12)
                        MSF.TextMatrix(MSF.Row, 30) = det2.ToString
                    Else
                        det2 = ""
                    End If
                    If Convert.ToString(dr.GetValue(13)) <> " " And Not IsDBNull(dr.GetValue(13)) Then
                        det2 = dr.GetDouble(13)
                        MSF.TextMatrix(MSF.Row, 38) = det2.ToString
                    Else
                        det2 = ""
                    End If
                Else
                End If
                ' Adding a row before moving Row keeps the next write on a fresh empty row at the
                ' bottom.
                MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1
            End While
        ElseIf cmbtype.Text = "Gate Pass" Then
            If TotRec = 0 Then
                MsgBox("Please Checked Atleast One Indent No.", MsgBoxStyle.OkOnly, MsgTitle)
                CheckedListBox1.Focus()
                Exit Sub
            End If
            ' The whole item text is quoted and comma-joined. Example: checked "GP-7" and "GP-9"
            ' give 'GP-7', 'GP-9'. This is compared with Series + '-' + GPNo, so list items must
            ' use that form.
            For I = 0 To RecCount - 1
                If strSAL = "" And CheckedListBox1.GetItemChecked(I) = True Then
                    strSAL = CheckedListBox1.Items(I).ToString
                    strSAL = "'" & Replace(strSAL, "'", "''") & "'"
                ElseIf CheckedListBox1.GetItemChecked(I) = True Then
                    code = CheckedListBox1.Items(I).ToString
                    strSAL = strSAL & ", '" & Replace(code, "'", "''") & "'"
                End If
            Next
            ' Selects returnable gate passes (GPTyp 'R') that are confirmed and still pending.
            ' Quantity is the issued amount minus the returned amount. Rows are ordered by gate
            ' pass and then by item name.
            sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, TrnGPRL.Unit, MstGen.Name AS Location, " & _
                  "TrnGPR.Series + '-' + LTRIM(STR(TrnGPR.GPNo)) AS GPNo, TrnGPRL.Qty - " & _
                  "TrnGPRL.RtnQty AS Qty, TrnGPR.EntNo FROM TrnGPR INNER JOIN TrnGPRL ON TrnGPR.EntNo = TrnGPRL.EntNo " & _
                  "INNER JOIN MstItm ON TrnGPRL.CdItem = MstItm.CdItem INNER JOIN MstGen ON MstItm.LocNm = MstGen.MstID " & _
                  "WHERE (MstGen.MstName = 'LOCATION') AND (TrnGPR.IsEditDel = 'C') AND (TrnGPR.GPTyp = 'R') " & _
                  "AND (TrnGPRL.PndStus = 'YES') AND TrnGPR.Series + '-' + LTRIM(STR(TrnGPR.GPNo)) in (" & strSAL & ") order by GPNo,MstItm.ItemNmE "
            ' The rows are read from dr5 after fillreder has run the query.
            fillreder(sql, "")
            If dr5.HasRows = True Then
                While dr5.Read
                    ItemCount = ItemCount + 1
                    Sno = Sno + 1
                    MSF.TextMatrix(MSF.Row, 0) = Sno.ToString
                    ' ToString of DBNull is empty, so the length test already skips nulls.
                    ' Whitespace-only values are skipped too, because of Trim.
                    If dr5.GetValue(0).ToString.Trim.Length > 0 And Not IsDBNull(dr5.GetValue(0)) Then
                        MSF.TextMatrix(MSF.Row, 2) = dr5(0).ToString
                    End If
                    If dr5.GetValue(1).ToString.Trim.Length > 0 And Not IsDBNull(dr5.GetValue(1)) Then
                        MSF.TextMatrix(MSF.Row, 4) = dr5.GetValue(1).ToString
                    End If
                    ' The gate pass unit fills both column 10 and column 6, where the PO path uses
                    ' the purchase unit for 6. Quantity goes to 18, 20 and 46 but not 22.
                    If dr5.GetValue(2).ToString.Trim.Length > 0 And Not IsDBNull(dr5.GetValue(2)) Then
                        MSF.TextMatrix(MSF.Row, 10) = dr5.GetValue(2).ToString
                    End If
                    If dr5.GetValue(2).ToString.Trim.Length > 0 And Not IsDBNull(dr5.GetValue(2)) Then
                        MSF.TextMatrix(MSF.Row, 6) = dr5.GetValue(2).ToString
                    End If
                    If dr5.GetValue(3).ToString.Trim.Length > 0 And Not IsDBNull(dr5.GetValue(3)) Then
                        MSF.TextMatrix(MSF.Row, 14) = dr5.GetValue(3).ToString
                    End If
                    If dr5.GetValue(4).ToString.Trim.Length > 0 And Not IsDBNull(dr5.GetValue(4)) Then
                        MSF.TextMatrix(MSF.Row, 16) = dr5.GetValue(4).ToString
                    End If
                    If dr5.GetValue(5).ToString.Trim.Length > 0 And Not IsDBNull(dr5.GetValue(5)) Then
                        MSF.TextMatrix(MSF.Row, 18) = dr5.GetValue(5).ToString
                        MSF.TextMatrix(MSF.Row, 20) = dr5.GetValue(5).ToString
                        MSF.TextMatrix(MSF.Row, 46) = dr5.GetValue(5).ToString
                    End If
                    If dr5.GetValue(6).ToString.Trim.Length > 0 And Not IsDBNull(dr5.GetValue(6)) Then
                        MSF.TextMatrix(MSF.Row, 50) = dr5.GetValue(6).ToString
                    End If
                    MSF.Rows = MSF.Rows + 1
                    MSF.Row = MSF.Row + 1
                End While
            End If
        End If
    End Sub
    ''' <summary>
    ''' Space rebuilds the grid through FillMSF. Enter makes sure at least one item is checked and
    ''' then moves on to txttransname for every type.
    ''' </summary>
    Private Sub CheckedListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckedListBox1.KeyPress
        If e.KeyChar = " " Then
            FillMSF()
        End If
        If Asc(e.KeyChar) = 13 Then
            Dim checkedCount As Int32 = CheckedListBox1.CheckedItems.Count
            Dim totalrows As String
            totalrows = checkedCount.ToString
            If totalrows = 0 Then
                MsgBox("Please Atleast Check One Indent No for Create A PO", vbOKOnly, MsgTitle)
                CheckedListBox1.Focus()
                If MSF.Rows > 1 Then MSF.Rows = 1
                Exit Sub
            End If
            If cmbtype.Text = "Gate Pass" Then
                txttransname.Focus()
            Else
                txttransname.Focus()
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter skips ahead to the expenses box when IsExpenses is set, and to the save button
    ''' otherwise.
    ''' </summary>
    Private Sub gridtxtrecevby_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtrecevby.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If IsExpenses = True Then
                Me.txtExpenses.Focus()
            Else
                Me.btnsave1.Focus()
            End If
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' On Enter the typed name must match an active employee (Status 'Y') exactly. It is passed as
    ''' a parameter, so quotes in the name need no escaping. If there is no match, focus returns to
    ''' the textbox and nothing moves on. The reader is left on dr, and the next direct query closes
    ''' cn before reopening it.
    ''' </summary>
    Private Sub gridtxtrecevby_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtrecevby.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            sql = "select empnm from MstEmp where Status='Y' and empnm=@empnm"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@empnm", gridtxtrecevby.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read() = False Then
                MsgBox("Received By Name is Not Match with Database", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtrecevby.TextBox1.Focus()
                Exit Sub
            End If
            If IsExpenses = True Then
                Me.txtExpenses.Focus()
            Else
                Me.btnsave1.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each toolbar button sets its tooltip text when the mouse enters it.
    ''' </summary>
    Private Sub btnexit1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.MouseEnter
        ToolTip.SetToolTip(btnexit1, "Close")
    End Sub
    Private Sub btnprint1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.MouseEnter
        ToolTip.SetToolTip(btnprint1, "Print")
    End Sub
    Private Sub btnsearch1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.MouseEnter
        ToolTip.SetToolTip(btnsearch1, "Search Data")
    End Sub
    Private Sub btndelete1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.MouseEnter
        ToolTip.SetToolTip(btndelete1, "Delete Data")
    End Sub
    Private Sub btnsave1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.MouseEnter
        ToolTip.SetToolTip(btnsave1, "Save Data")
    End Sub
    Private Sub btnnew1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.MouseEnter
        ToolTip.SetToolTip(btnnew1, "New Data")
    End Sub

    ''' <summary>
    ''' Reads one key through the Win32 GetPrivateProfileString into a 1024-character buffer. The
    ''' API returns the number of characters copied, not counting the terminator, so Substring cuts
    ''' off the padding. A missing key yields DefaultValue, and a result of 0 returns an empty
    ''' string. Longer values are cut to fit the buffer.
    ''' </summary>
    Public Function INIRead(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As String) As String
        Dim Result As Integer
        Dim retBuffer As String = Space(1024)
        Result = GetPrivateProfileString(SectionName, KeyName, DefaultValue, retBuffer, retBuffer.Length, INIPath)
        If Result > 0 Then
            Return retBuffer.Substring(0, Result)
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Writes the key through WritePrivateProfileString and ignores its return value, so a failed
    ''' write raises no error here.
    ''' </summary>
    Public Sub INIWrite(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal TheValue As String)
        WritePrivateProfileString(SectionName, KeyName, TheValue, INIPath)
    End Sub
End Class
End Namespace
