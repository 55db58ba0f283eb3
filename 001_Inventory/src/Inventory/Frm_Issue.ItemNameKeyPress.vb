' When Enter is pressed in the item-name editor of the issue grid MSF1, the handler checks the
' name against the item master, blocks duplicates, and fills the current row and the per-lot grid
' MSF2. In insert mode it reads the item number, unit, unit name, stock and item code. It then
' builds MSF2 either from MSF3 rows already held for that item code or from three lot queries
' ordered by AutoNo: OPN/JV lines, inspected lines of the branch up to the issue date, and
' completed FGM lines. In edit mode MSF2 is rebuilt from MSF3, with the quantity of this issue
' added back into stock. Most paths end by placing input according to cmblifofifo, running
' Stock_Calculation for the item code and clearing the row when MSF1 column 9 differs from
' Final_Stock. The form-level cmd, cn, dr, branchno, POQTY5 and let1 are shared with the rest of
' the form.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_Issue
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Only the Enter key does anything here; every other key leaves the grids untouched. Several
    ''' checks exit early, and each early exit selects a specific cell before handing input back, so
    ''' the user can retry from that point.
    ''' </summary>
    Private Sub gridtxtitemname_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtitemname.TKeyPress
        ' Asc 13 is the carriage return produced by the Enter key.
        If Asc(e.KeyChar) = 13 Then
            LBLEFTINFO.Visible = False
            LBLEFTINFO.Text = ""
            ' Ten rows in MSF1 is the cut-off. The typed name is not processed, the lot grid is
            ' hidden and input jumps to the issue-by editor, so no further item row is started
            ' from here.
            If MSF1.Rows = 10 Then
                MsgBox("You can't Issue More Than 8 Items ! ! !", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgTitle)
                MSF2.Visible = False
                LBMessage.Text = "Enter The Issue By"
                gridtxtitemname.Visible = False
                gridtxtissueby.TextBox1.Focus()
                Exit Sub
            End If
            ' The typed text is pushed into MSF1 before any check runs, so a name rejected below
            ' has already been written through MSF1.Text.
            MSF1.Text = gridtxtitemname.TextBox1.Text
            ' Setting Rows to 1 and then 2 empties MSF2 down to its header plus a single blank
            ' row. The same pair is used below whenever the lot list has to start again.
            MSF2.Rows = 1
            MSF2.Rows = 2
            ' An empty name means the row is being cleared. Item number, unit, unit name, stock,
            ' columns 11, 13 and 15 and the item code are blanked or zeroed, and input moves to
            ' the issue-by editor without any database access.
            If gridtxtitemname.TextBox1.Text = "" Then
                MSF1.TextMatrix(MSF1.Row, 2) = ""
                MSF1.TextMatrix(MSF1.Row, 6) = ""
                MSF1.TextMatrix(MSF1.Row, 7) = ""
                MSF1.TextMatrix(MSF1.Row, 9) = 0
                MSF1.TextMatrix(MSF1.Row, 11) = ""
                MSF1.TextMatrix(MSF1.Row, 13) = ""
                MSF1.TextMatrix(MSF1.Row, 15) = ""
                MSF1.TextMatrix(MSF1.Row, 16) = ""
                MSF1.TextMatrix(MSF1.Row, 17) = 0
                MSF2.Visible = False
                LBMessage.Text = "Enter The Issue By"
                gridtxtitemname.Visible = False
                gridtxtissueby.TextBox1.Focus()
                Exit Sub
            End If
            ' This is an exact match on ItemNmE. Any name that is not found in mstitm stops here.
            cmd = New SqlCommand("select ItemNmE  from mstitm Where ItemNmE=@itemname", cn)
            cmd.Parameters.AddWithValue("@itemname", gridtxtitemname.TextBox1.Text)
            ' Closing before opening lets Open succeed whether an earlier step left the connection
            ' open or closed. The same Close/Open pair comes before every query in this handler.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            ' Read returns False when no row matches. After the message, column 4 of the current
            ' row is selected and SetGridTextBox2 is called so the name can be retyped.
            If dr.Read = False Then
                cn.Close()
                MsgBox("Please Enter Valid Item Name", MsgBoxStyle.OkOnly, MsgTitle)
                MSF1.Row = MSF1.Row
                MSF1.Col = 4
                SetGridTextBox2()
                Exit Sub
            End If
            cn.Close()
            ' The duplicate test runs only for a row past Rows - 2, which is the blank row at the
            ' bottom. For example, with Rows = 5, items in rows 1 to 3 and the cursor on row 4:
            ' since 4 > 3, rows 1 to 3 are compared with row 4's column 4. Re-entering the name on
            ' an existing row skips the test.
            If MSF1.Row > MSF1.Rows - 2 Then
                Dim itemRow As Integer
                itemRow = 1
                For itemRow = 1 To MSF1.Rows - 2
                    ' A match clears the editor text and returns before any further database work.
                    If MSF1.TextMatrix(MSF1.Row, 4) = MSF1.TextMatrix(itemRow, 4) Then
                        MsgBox("Item Name Can't Be Reapeted", MsgBoxStyle.OkOnly, MsgTitle)
                        gridtxtitemname.TextBox1.Text = ""
                        gridtxtitemname.gridvis()
                        Exit Sub
                    End If
                Next itemRow
                ' With FIFO, column 11 of the current MSF1 row is selected before SetTextBox2 is
                ' called; otherwise MSF2 row 1, column 6 is selected before SetTextBox1 is called.
                ' The same choice is made again near the end, after the grids are filled.
                If cmblifofifo.Text = "FIFO" Then
                    gridtxtitemcode.Visible = False
                    MSF1.Row = MSF1.Row
                    MSF1.Col = 11
                    SetTextBox2()
                Else
                    gridtxtitemname.Visible = False
                    MSF2.Row = 1
                    MSF2.Col = 6
                    SetTextBox1()
                End If
            ElseIf cmblifofifo.Text = "FIFO" Then
                gridtxtitemcode.Visible = False
                MSF1.Row = MSF1.Row
                MSF1.Col = 11
                SetTextBox2()
            Else
                gridtxtitemname.Visible = False
                MSF2.Row = 1
                MSF2.Col = 6
                SetTextBox1()
            End If
            ' Only INSERT MODE and EDIT MODE fill lots. Any other lblmode text goes straight to
            ' the final placement and the stock comparison.
            If lblmode.Text = "INSERT MODE" Then
                ' The item is blocked if any trnsubissuel row for it has a negative pqty or a
                ' negative issue. The user gets a message, the item-code editor is cleared, and
                ' column 4 is selected again.
                cmd = New SqlCommand("select entno from  trnsubissuel inner join mstitm on trnsubissuel.cditem= mstitm.cditem where mstitm.itemnme=@itemname and pqty<0 or issue<0 and mstitm.itemnme=@itemname", cn)
                cmd.Parameters.AddWithValue("@itemname", gridtxtitemname.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                If dr.Read() = True Then
                    MsgBox("This is Problematic Item Please Contact Admin..")
                    txtstock.Visible = False
                    gridtxtitemcode.TextBox1.Text = ""
                    gridtxtitemcode.gridvis()
                    gridtxtitemcode.TextBox1.Focus()
                    MSF1.Row = MSF1.Row
                    MSF1.Col = 4
                    SetGridTextBox2()
                    Exit Sub
                End If
                ' This header query covers inspected receipts. It joins inspection, intimation,
                ' MIN and MIN lines, and keeps only 'C' rows of this branch whose ICDate is on or
                ' before the issue date. Stock is Approvedqty + IssRQty + PreYearReturn -
                ' PreYearIssue - issueunitqty summed per item; for example, 100 + 5 + 2 - 0 - 30 =
                ' 77.
                cmd = New SqlCommand("SELECT dbo.MstItm.ItemNo, dbo.MstItm.Unit, dbo.MstGen.Name, SUM(dbo.TrnMINL.Approvedqty)+ SUM(TrnMINL.IssRQty) + Sum(TrnMINL.PreYearReturn) -Sum(TrnMINL.PreYearIssue)- Sum(TrnMINL.issueunitqty) AS stock, dbo.MstItm.CdItem FROM dbo.TrnInspection INNER JOIN dbo.TrnIntimation ON dbo.TrnInspection.IRNo = dbo.TrnIntimation.CdIRNo AND dbo.TrnInspection.IRSeries = dbo.TrnIntimation.IRSeries INNER JOIN dbo.TrnMIN ON dbo.TrnIntimation.MinNo = dbo.TrnMIN.CdMINNo AND dbo.TrnIntimation.Minseries = dbo.TrnMIN.Series INNER JOIN dbo.TrnMINL ON dbo.TrnMIN.EntNo = dbo.TrnMINL.EntNo INNER JOIN dbo.MstItm ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID WHERE dbo.MstGen.MstName = 'unit' AND dbo.MstItm.Data = 'ITM' AND dbo.TrnInspection.IsEditDel = 'C' and dbo.TrnInspection.Branch = @branchno AND dbo.TrnIntimation.Branch = @branchno AND dbo.TrnMIN.Branchno = @branchno AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' and dbo.MstItm.ItemNmE=@itemname and  dbo.TrnInspection.ICDate <= @issuedt Group By dbo.MstItm.ItemNo, dbo.MstItm.Unit, dbo.MstGen.Name, dbo.MstItm.CdItem ", cn)
                cmd.Parameters.AddWithValue("@branchno", branchno)
                cmd.Parameters.AddWithValue("@itemname", gridtxtitemname.TextBox1.Text)
                ' The masked issue date is reformatted to yyyy/mm/dd before being passed as
                ' @issuedt.
                cmd.Parameters.AddWithValue("@issuedt", VB6.Format(mktissuedt.Text, "yyyy/mm/dd"))
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                If dr.Read() = True Then
                    MSF2.Visible = True
                    ' Column 0 receives the row number as the line's serial.
                    MSF1.TextMatrix(MSF1.Row, 0) = MSF1.Row

                    ' And, unlike AndAlso, evaluates both tests. Convert.ToString of a DBNull
                    ' gives an empty string, so the left test does not throw on null and IsDBNull
                    ' decides. A single space also counts as empty. Every reader column below is
                    ' guarded by this same pattern.
                    If (Not System.Convert.ToString(dr.GetValue(0)) = " ") And dr.IsDBNull(0) = False Then
                        MSF1.TextMatrix(MSF1.Row, 2) = dr.GetString(0)
                    Else
                        MSF1.TextMatrix(MSF1.Row, 2) = ""
                    End If
                    If (Not System.Convert.ToString(dr.GetValue(1)) = " ") And dr.IsDBNull(1) = False Then
                        MSF1.TextMatrix(MSF1.Row, 6) = dr.GetString(1)
                    Else
                        MSF1.TextMatrix(MSF1.Row, 6) = ""
                    End If
                    If (Not System.Convert.ToString(dr.GetValue(2)) = " ") And dr.IsDBNull(2) = False Then
                        MSF1.TextMatrix(MSF1.Row, 7) = dr.GetString(2)
                    Else
                        MSF1.TextMatrix(MSF1.Row, 7) = ""
                    End If
                    If (Not System.Convert.ToString(dr.GetValue(3)) = " ") And dr.IsDBNull(3) = False Then
                        ' Stock is written with two decimals, so 77 becomes 77.00; a null or blank
                        ' stock becomes 0.
                        MSF1.TextMatrix(MSF1.Row, 9) = VB6.Format(dr.GetDouble(3), "0.00")
                    Else
                        MSF1.TextMatrix(MSF1.Row, 9) = 0
                    End If
                    If (Not System.Convert.ToString(dr.GetValue(4)) = " ") And dr.IsDBNull(4) = False Then
                        ' Column 16 gets the item code. MSF3 column 2 is matched against this
                        ' value further down, in both modes.
                        MSF1.TextMatrix(MSF1.Row, 16) = dr.GetInt64(4)
                    Else
                        MSF1.TextMatrix(MSF1.Row, 16) = ""
                    End If
                Else
                    ' When no inspected receipt is found, the same five columns are read from MIN
                    ' lines alone, without branch or issue-date filters, so the row still gets a
                    ' unit and a stock figure.
                    cn.Close()
                    cmd = New SqlCommand("SELECT dbo.MstItm.ItemNo, dbo.MstItm.Unit, dbo.MstGen.Name, SUM(dbo.TrnMINL.Approvedqty)+ SUM(TrnMINL.IssRQty)+Sum(TrnMINL.PreYearReturn)-Sum(TrnMINL.PreYearIssue)-sum(trnminl.issueunitqty) AS stock, dbo.MstItm.CdItem FROM dbo.TrnMINL INNER JOIN dbo.MstItm ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID WHERE TrnMinl.IsEditDel='C' and dbo.MstGen.MstName = 'unit' AND dbo.MstItm.Data = 'ITM' and dbo.MstItm.ItemNmE=@itemname GROUP BY dbo.MstItm.ItemNo, dbo.MstItm.Unit, dbo.MstGen.Name, dbo.MstItm.CdItem ", cn)
                    cmd.Parameters.AddWithValue("@itemname", gridtxtitemname.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read() = True Then
                        MSF2.Visible = True
                        MSF1.TextMatrix(MSF1.Row, 0) = MSF1.Row

                        If (Not System.Convert.ToString(dr.GetValue(0)) = " ") And dr.IsDBNull(0) = False Then
                            MSF1.TextMatrix(MSF1.Row, 2) = dr.GetString(0)
                        Else
                            MSF1.TextMatrix(MSF1.Row, 2) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(1)) = " ") And dr.IsDBNull(1) = False Then
                            MSF1.TextMatrix(MSF1.Row, 6) = dr.GetString(1)
                        Else
                            MSF1.TextMatrix(MSF1.Row, 6) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(2)) = " ") And dr.IsDBNull(2) = False Then
                            MSF1.TextMatrix(MSF1.Row, 7) = dr.GetString(2)
                        Else
                            MSF1.TextMatrix(MSF1.Row, 7) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(3)) = " ") And dr.IsDBNull(3) = False Then
                            MSF1.TextMatrix(MSF1.Row, 9) = VB6.Format(dr.GetDouble(3), "0.00")
                        Else
                            MSF1.TextMatrix(MSF1.Row, 9) = 0
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(4)) = " ") And dr.IsDBNull(4) = False Then
                            MSF1.TextMatrix(MSF1.Row, 16) = dr.GetInt64(4)
                        Else
                            MSF1.TextMatrix(MSF1.Row, 16) = ""
                        End If
                    End If
                    cn.Close()

                    ' This query only checks whether at least one OPN or JV lot with positive
                    ' remaining stock exists. If none does, the item is refused with the
                    ' inspection/date message, MSF2 is reset and column 4 is selected again. The
                    ' check runs only when the inspected-receipt query found nothing.
                    cmd = New SqlCommand("SELECT dbo.TrnMINL.appUnitQty +TrnMINL.PreYearReturn + TrnMINL.IssRqty  - dbo.TrnMINL.Issueunitqty-TrnMINL.Preyearissue AS stock, dbo.TrnMINL.NewRate, dbo.MstItm.CdItem, dbo.TrnMINL.CdPONo,dbo.TrnMINL.IssRQty, dbo.TrnMINL.Issueunitqty, dbo.TrnMINL.EntNo, dbo.TrnMINL.Data,dbo.TrnMINL.RecdQty, dbo.TrnMINL.NewRate FROM dbo.TrnMINL INNER JOIN dbo.MstItm ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem WHERE dbo.MstItm.Data = 'ITM' AND dbo.MstItm.ItemNmE=@itemname AND dbo.TrnMINL.Data in('OPN','JV') and  dbo.TrnMINL.IsEditDel = 'C' and dbo.TrnMINL.appUnitQty +TrnMINL.PreYearReturn + TrnMINL.IssRqty  - dbo.TrnMINL.Issueunitqty-TrnMINL.Preyearissue>0 ORDER BY dbo.TrnMINL.AutoNo", cn)
                    cmd.Parameters.AddWithValue("@itemname", gridtxtitemname.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read = True Then
                        MSF2.Visible = True
                        cn.Close()
                    Else
                        cn.Close()
                        MsgBox("Please Check whether Inspection Process Is Completed Or Not Of Given Item No. Or Issue Date Must Be Greater Than Inspection Date", MsgBoxStyle.OkOnly, MsgTitle)
                        MSF2.Rows = 1
                        MSF2.Rows = 2
                        txtstock.Visible = False
                        gridtxtitemcode.TextBox1.Text = ""
                        gridtxtitemcode.gridvis()
                        gridtxtitemcode.TextBox1.Focus()
                        MSF1.Row = MSF1.Row
                        MSF1.Col = 4
                        SetGridTextBox2()
                        Exit Sub
                    End If
                End If
                cn.Close()
                ' The issue date stays editable only for an admin login.
                If ADminlog = False Then
                    mktissuedt.Enabled = False
                Else
                    mktissuedt.Enabled = True
                End If
                ' Once row 1 holds an item name, the date is locked even for an admin, so every
                ' row of the issue is filtered with the same @issuedt.
                If MSF1.Rows > 1 Then
                    If MSF1.TextMatrix(1, 4) <> "" Then
                        mktissuedt.Enabled = False
                    End If
                End If
                Dim ii As Integer
                Dim firstLot As Integer
                Dim rowOffset As Integer
                firstLot = 1
                ii = 1
                ' MSF3 is scanned for rows whose column 2 equals this row's item code in MSF1
                ' column 16; matching rows are copied into MSF2 instead of being queried. Rows 1
                ' to Rows - 2 are read, so the last MSF3 row is left out.
                For ii = 1 To MSF3.Rows - 2
                    If MSF3.TextMatrix(ii, 2) = MSF1.TextMatrix(MSF1.Row, 16) Then
                        ' firstLot is still 1 only at the first match, so MSF2 is emptied once and
                        ' later matches are appended.
                        If firstLot = 1 Then
                            MSF2.Rows = 1
                            MSF2.Rows = 2
                        End If
                        Dim stockQty As Double
                        Dim issuedQty As Double
                        Dim issueQty As Double
                        Dim rate As Double
                        Dim docDate As String
                        Dim docNo As String
                        stockQty = Val(MSF3.TextMatrix(ii, 4))
                        issuedQty = Val(MSF3.TextMatrix(ii, 6))
                        issueQty = Val(MSF3.TextMatrix(ii, 8))
                        rate = Val(MSF3.TextMatrix(ii, 10))
                        docDate = MSF3.TextMatrix(ii, 12)
                        docNo = MSF3.TextMatrix(ii, 14)
                        Dim balanceQty As Double
                        Dim itemCode As String
                        Dim poNo As String
                        Dim entNo As String
                        Dim returnQty As Double
                        ' The balance is stock minus issued; for example, MSF3 stock 40 and issued
                        ' 25 give 15 in column 14.
                        balanceQty = Val(stockQty - issuedQty)
                        itemCode = MSF3.TextMatrix(ii, 2)
                        poNo = MSF3.TextMatrix(ii, 18)
                        entNo = MSF3.TextMatrix(ii, 17)
                        returnQty = Val(MSF3.TextMatrix(ii, 19))
                        ' rowOffset is set for every matching MSF3 row so that the target MSF2 row,
                        ' ii + rowOffset, is the last (empty) row of MSF2.
                        rowOffset = MSF2.Rows - 1 - ii
                        ' Suppose MSF2 has 2 rows and the first match is at ii = 3: rowOffset = 2
                        ' - 1 - 3 = -2, so row 1 is written. After the append MSF2 has 3 rows, so
                        ' a match at ii = 5 gives -3 and writes row 2.
                        MSF2.TextMatrix(ii + rowOffset, 2) = stockQty.ToString
                        MSF2.TextMatrix(ii + rowOffset, 4) = issuedQty.ToString
                        MSF2.TextMatrix(ii + rowOffset, 6) = issueQty.ToString
                        ' Column 7 holds a copy of the issue quantity that is placed in column 6.
                        MSF2.TextMatrix(ii + rowOffset, 7) = issueQty.ToString
                        MSF2.TextMatrix(ii + rowOffset, 8) = rate.ToString
                        MSF2.TextMatrix(ii + rowOffset, 10) = docDate.ToString
                        MSF2.TextMatrix(ii + rowOffset, 12) = docNo.ToString
                        MSF2.TextMatrix(ii + rowOffset, 14) = balanceQty.ToString
                        MSF2.TextMatrix(ii + rowOffset, 15) = itemCode.ToString
                        MSF2.TextMatrix(ii + rowOffset, 17) = poNo.ToString
                        MSF2.TextMatrix(ii + rowOffset, 19) = returnQty
                        MSF2.TextMatrix(ii + rowOffset, 20) = entNo.ToString
                        ' Each copied lot appends a fresh blank row and moves the row pointer
                        ' down, so the last row of MSF2 stays empty.
                        MSF2.Rows = MSF2.Rows + 1
                        MSF2.Row = MSF2.Row + 1
                        firstLot = 0
                    End If
                Next ii
                ' firstLot drops to 0 only after at least one MSF3 row was copied. In that case focus
                ' goes to the lot grid and the database reload below is skipped.
                If firstLot = 0 Then
                    ' For cached lots, MSF2 row 1, column 6 is selected and SetTextBox1 is called.
                    ' The stock total, Stock_Calculation and the Final_Stock comparison below are
                    ' not run on this path.
                    MSF2.Row = 1
                    MSF2.Col = 6
                    SetTextBox1()
                    Exit Sub
                End If
                ' No cached lots matched, so MSF2 is reset and filled from the database. j numbers
                ' the lots 1, 2, 3 and so on across all three queries, and totpoqty sums the
                ' received quantities.
                MSF2.Rows = 1
                MSF2.Rows = 2
                Dim j As Integer
                Dim totpoqty As Double
                j = 1
                totpoqty = 0
                ' Right after the reset MSF2 has 2 rows, so this branch runs whenever the cached
                ' path was not taken.
                If MSF2.Rows < 3 Then
                    ' The first source is the item's OPN and JV lot lines with positive remaining
                    ' stock, oldest AutoNo first. No branch or date filter is applied to them.
                    cmd = New SqlCommand("SELECT dbo.TrnMINL.AppUnitQty + TrnMINL.PreYearReturn + TrnMINL.IssRqty  - dbo.TrnMINL.Issueunitqty - TrnMINL.PreYearIssue AS stock, dbo.TrnMINL.NewUrate, dbo.MstItm.CdItem, dbo.TrnMINL.CdPONo,dbo.TrnMINL.IssRQty , dbo.TrnMINL.IssueUnitqty, dbo.TrnMINL.EntNo, dbo.TrnMINL.Data, dbo.TrnMINL.RecdQty, dbo.TrnMINL.NewRate,dbo.TrnMINL.Purchissueqty, TrnMINL.autono FROM dbo.TrnMINL INNER JOIN dbo.MstItm ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem WHERE  dbo.MstItm.Data = 'ITM' AND dbo.MstItm.ItemNmE=@itemname AND dbo.TrnMINL.Data in('OPN','JV')  and dbo.TrnMINL.IsEditDel = 'C' and dbo.TrnMINL.AppUnitQty + TrnMINL.PreYearReturn +  - dbo.TrnMINL.Issueunitqty - TrnMINL.PreYearIssue + Trnminl.issrqty >0 ORDER BY dbo.TrnMINL.AutoNo", cn)
                    cmd.Parameters.AddWithValue("@itemname", gridtxtitemname.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    Do While dr.Read() = True
                        ' Each reader row is written to MSF2.Row, then a row is appended and the
                        ' pointer moves down, so the next lot lands on the new blank row.
                        MSF2.TextMatrix(MSF2.Row, 0) = j.ToString

                        If (Not System.Convert.ToString(dr.GetValue(0)) = " ") And dr.IsDBNull(0) = False Then
                            MSF2.TextMatrix(MSF2.Row, 2) = VB6.Format(dr.GetDouble(0), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 2) = 0
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(1)) = " ") And dr.IsDBNull(1) = False Then
                            MSF2.TextMatrix(MSF2.Row, 8) = VB6.Format(dr.GetDouble(1), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 8) = 0
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(2)) = " ") And dr.IsDBNull(2) = False Then
                            MSF2.TextMatrix(MSF2.Row, 15) = dr.GetInt64(2)
                        Else
                            MSF2.TextMatrix(MSF2.Row, 15) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(3)) = " ") And dr.IsDBNull(3) = False Then
                            MSF2.TextMatrix(MSF2.Row, 17) = dr.GetString(3)
                        Else
                            MSF2.TextMatrix(MSF2.Row, 17) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(4)) = " ") And dr.IsDBNull(4) = False Then
                            MSF2.TextMatrix(MSF2.Row, 19) = VB6.Format(dr.GetDouble(4), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 19) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(5)) = " ") And dr.IsDBNull(5) = False Then
                            MSF2.TextMatrix(MSF2.Row, 4) = VB6.Format(dr.GetDouble(5), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 4) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(6)) = " ") And dr.IsDBNull(6) = False Then
                            MSF2.TextMatrix(MSF2.Row, 20) = dr.GetInt64(6)
                        Else
                            MSF2.TextMatrix(MSF2.Row, 20) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(7)) = " ") And dr.IsDBNull(7) = False Then
                            MSF2.TextMatrix(MSF2.Row, 12) = dr.GetString(7)
                        Else
                            MSF2.TextMatrix(MSF2.Row, 12) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(8)) = " ") And dr.IsDBNull(8) = False Then
                            ' The received quantity goes to column 22, with a copy in column 25.
                            ' When it is null, only column 22 is set to 0, and column 25 stays as
                            ' it was on the fresh row.
                            MSF2.TextMatrix(MSF2.Row, 22) = VB6.Format(dr.GetDouble(8), "0.00")
                            MSF2.TextMatrix(MSF2.Row, 25) = VB6.Format(dr.GetDouble(8), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 22) = 0
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(9)) = " ") And dr.IsDBNull(9) = False Then
                            MSF2.TextMatrix(MSF2.Row, 23) = VB6.Format(dr.GetDouble(9), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 23) = 0
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(10)) = " ") And dr.IsDBNull(10) = False Then
                            MSF2.TextMatrix(MSF2.Row, 24) = VB6.Format(dr.GetDouble(10), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 24) = 0
                        End If

                        If (Not System.Convert.ToString(dr.GetValue(11)) = " ") And dr.IsDBNull(11) = False Then
                            ' AutoNo is stored here without formatting, while the other two
                            ' queries format it with two decimals.
                            MSF2.TextMatrix(MSF2.Row, 11) = dr(11)
                        Else
                            MSF2.TextMatrix(MSF2.Row, 11) = 0
                        End If
                        MSF2.Rows = MSF2.Rows + 1
                        MSF2.Row = MSF2.Row + 1
                        j = j + 1
                    Loop
                    cn.Close()
                    ' The second source is the lines of MINs that passed inspection, for this
                    ' branch, with ICDate up to the issue date and Data other than opn. Column 18
                    ' gets the inspection EntNo, and column 20 gets the inspection's MinEntNo.
                    cmd = New SqlCommand("SELECT  dbo.TrnMINL.AppUnitqty + TrnMINL.PreYearReturn + TrnMINL.IssRqty  - dbo.TrnMINL.Issueunitqty - TrnMINL.PreYearIssue AS stock, dbo.TrnInspection.ICDate, dbo.TrnMIN.Series, dbo.TrnMIN.CdMINNo,dbo.TrnMINL.NewUrate, dbo.MstItm.CdItem, dbo.TrnMINL.CdPONo, dbo.TrnInspection.EntNo,dbo.TrnMINL.IssRQty, dbo.TrnInspection.MinEntNo, dbo.TrnMINL.Issueunitqty,dbo.TrnMINL.POEntNo,dbo.TrnMINL.RecdQty, dbo.TrnMINL.NewRate,dbo.TrnMINL.Purchissueqty, TrnMINL.AutoNo FROM dbo.TrnInspection INNER JOIN dbo.TrnMINL INNER JOIN dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo INNER JOIN dbo.MstItm ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.TrnIntimation ON dbo.TrnMIN.EntNo = dbo.TrnIntimation.MINEntno ON dbo.TrnInspection.IntimationEntno = dbo.TrnIntimation.EntNo WHERE dbo.TrnInspection.IsEditDel = 'C' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' AND dbo.TrnMIN.Branchno = @branchno AND dbo.TrnIntimation.Branch = @branchno AND dbo.TrnInspection.Branch = @branchno AND dbo.MstItm.Data = 'ITM' AND dbo.MstItm.ItemNme= @itemname and  dbo.TrnInspection.ICDate <= @issuedt and trnminl.data<>'opn' and dbo.TrnMINL.AppUnitqty + TrnMINL.PreYearReturn + TrnMINL.IssRqty  - dbo.TrnMINL.Issueunitqty - TrnMINL.PreYearIssue >0  ORDER BY dbo.TrnMINL.AutoNo", cn)
                    cmd.Parameters.AddWithValue("@branchno", branchno)
                    cmd.Parameters.AddWithValue("@itemname", gridtxtitemname.TextBox1.Text)
                    cmd.Parameters.AddWithValue("@issuedt", VB6.Format(mktissuedt.Text, "yyyy/mm/dd"))
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    Do While dr.Read() = True
                        MSF2.TextMatrix(MSF2.Row, 0) = j.ToString

                        If (Not System.Convert.ToString(dr.GetValue(0)) = " ") And dr.IsDBNull(0) = False Then
                            MSF2.TextMatrix(MSF2.Row, 2) = VB6.Format(dr.GetDouble(0), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 2) = 0
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(1)) = " ") And dr.IsDBNull(1) = False Then
                            Dim docDate As Date
                            docDate = dr.GetDateTime(1)
                            ' The document date is shown as dd/mm/yyyy, unlike the yyyy/mm/dd
                            ' format used for the query parameter.
                            MSF2.TextMatrix(MSF2.Row, 10) = VB6.Format(docDate.Date, "dd/mm/yyyy")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 10) = ""
                        End If

                        If (Convert.ToString(dr.GetValue(15)).Trim > 0) And dr.IsDBNull(15) = False Then
                            ' AutoNo, which is reader column 15, goes into MSF2 column 11 with two
                            ' decimals; for example, 1234 becomes 1234.00.
                            MSF2.TextMatrix(MSF2.Row, 11) = VB6.Format(dr.GetValue(15), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 11) = 0
                        End If

                        Dim series As String
                        Dim minNo As String
                        If (Not System.Convert.ToString(dr.GetValue(2)) = " ") And dr.IsDBNull(2) = False Then
                            series = dr.GetString(2)
                        Else
                            series = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(3)) = " ") And dr.IsDBNull(3) = False Then
                            minNo = dr.GetInt64(3)
                        Else
                            minNo = ""
                        End If
                        ' The document number joins the series and the MIN number with one space;
                        ' for example, series S and number 57 give "S 57". When both are null the
                        ' result is a single space.
                        MSF2.TextMatrix(MSF2.Row, 12) = series + Space(1) + minNo
                        If (Not System.Convert.ToString(dr.GetValue(4)) = " ") And dr.IsDBNull(4) = False Then
                            MSF2.TextMatrix(MSF2.Row, 8) = Format(dr.GetDouble(4), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 8) = 0
                        End If

                        If (Not System.Convert.ToString(dr.GetValue(5)) = " ") And dr.IsDBNull(5) = False Then
                            MSF2.TextMatrix(MSF2.Row, 15) = dr.GetInt64(5)
                        Else
                            MSF2.TextMatrix(MSF2.Row, 15) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(6)) = " ") And dr.IsDBNull(6) = False Then
                            MSF2.TextMatrix(MSF2.Row, 17) = dr.GetString(6)
                        Else
                            MSF2.TextMatrix(MSF2.Row, 17) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(7)) = " ") And dr.IsDBNull(7) = False Then
                            MSF2.TextMatrix(MSF2.Row, 18) = dr.GetInt64(7)
                        Else
                            MSF2.TextMatrix(MSF2.Row, 18) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(8)) = " ") And dr.IsDBNull(8) = False Then
                            MSF2.TextMatrix(MSF2.Row, 19) = VB6.Format(dr.GetDouble(8), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 19) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(9)) = " ") And dr.IsDBNull(9) = False Then
                            MSF2.TextMatrix(MSF2.Row, 20) = dr.GetInt64(9)
                        Else
                            MSF2.TextMatrix(MSF2.Row, 20) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(10)) = " ") And dr.IsDBNull(10) = False Then
                            MSF2.TextMatrix(MSF2.Row, 4) = VB6.Format(dr.GetDouble(10), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 4) = ""
                        End If


                        If (Not System.Convert.ToString(dr.GetValue(11)) = " ") And dr.IsDBNull(11) = False Then
                            MSF2.TextMatrix(MSF2.Row, 21) = dr.GetInt64(11)
                        Else
                            MSF2.TextMatrix(MSF2.Row, 21) = 0
                        End If


                        If (Not System.Convert.ToString(dr.GetValue(12)) = " ") And dr.IsDBNull(12) = False Then
                            MSF2.TextMatrix(MSF2.Row, 22) = VB6.Format(dr.GetDouble(12), "0.00")
                            MSF2.TextMatrix(MSF2.Row, 25) = VB6.Format(dr.GetDouble(12), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 22) = 0
                        End If

                        ' totpoqty adds up column 22 for inspected and FGM lots only, because the
                        ' OPN/JV loop never adds to it. POQTY5 is refreshed after every row, so it
                        ' holds the running total once the loops end.
                        totpoqty = totpoqty + Val(MSF2.TextMatrix(MSF2.Row, 22))
                        POQTY5 = totpoqty

                        If (Not System.Convert.ToString(dr.GetValue(13)) = " ") And dr.IsDBNull(13) = False Then
                            MSF2.TextMatrix(MSF2.Row, 23) = VB6.Format(dr.GetDouble(13), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 23) = 0
                        End If

                        If (Not System.Convert.ToString(dr.GetValue(14)) = " ") And dr.IsDBNull(14) = False Then
                            MSF2.TextMatrix(MSF2.Row, 24) = VB6.Format(dr.GetDouble(14), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 24) = 0
                        End If

                        MSF2.Rows = MSF2.Rows + 1
                        MSF2.Row = MSF2.Row + 1

                        j = j + 1
                    Loop
                    cn.Close()
                    ' The third source is completed FGM lines of the branch with positive
                    ' remaining stock, with no issue-date filter. MINDt fills the date column, and
                    ' Inspectionentno is selected as the literal 0.
                    sql = "SELECT TrnMINL.AppUnitqty - TrnMINL.Issueunitqty -TrnMINL.PreYearIssue + TrnMINL.IssRqty + TrnMINL.PreyearReturn AS Stock, TrnMIN.MINDt, TrnMIN.Series, TrnMIN.CdMINNo, TrnMINL.NewUrate, MstItm.CdItem, TrnMINL.CdPONo,0 as Inspectionentno, TrnMINL.IssRQty, TrnMIN.EntNo, TrnMINL.Issueunitqty, TrnMINL.POEntNo, TrnMINL.RecdQty, TrnMINL.NEwRate, TrnMINL.Purchissueqty, TrnMINL.AutoNo FROM TrnMINL INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem WHERE TrnMINL.IsEditDel = 'C' AND TrnMIN.Branchno = @branchno AND TrnMINL.Data = 'FGM' AND TransNm = 'Complete' AND MstItm.ItemNmE = @itemname and TrnMINL.AppUnitqty - TrnMINL.Issueunitqty -TrnMINL.PreYearIssue + TrnMINL.IssRqty + TrnMINL.PreyearReturn>0 ORDER BY TrnMINL.AutoNo"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@branchno", branchno)
                    cmd.Parameters.AddWithValue("@itemname", gridtxtitemname.TextBox1.Text)
                    dr = cmd.ExecuteReader()
                    Do While dr.Read() = True

                        MSF2.TextMatrix(MSF2.Row, 0) = j.ToString

                        If (Not System.Convert.ToString(dr.GetValue(0)) = " ") And dr.IsDBNull(0) = False Then
                            MSF2.TextMatrix(MSF2.Row, 2) = VB6.Format(dr.GetDouble(0), "0.00")

                        Else
                            MSF2.TextMatrix(MSF2.Row, 2) = 0
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(1)) = " ") And dr.IsDBNull(1) = False Then
                            Dim docDate As Date
                            docDate = dr.GetDateTime(1)
                            MSF2.TextMatrix(MSF2.Row, 10) = VB6.Format(docDate.Date, "dd/mm/yyyy")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 10) = ""
                        End If
                        Dim series As String
                        Dim minNo As String


                        If (Not System.Convert.ToString(dr.GetValue(2)) = " ") And dr.IsDBNull(2) = False Then
                            series = dr.GetString(2)
                        Else
                            series = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(3)) = " ") And dr.IsDBNull(3) = False Then
                            minNo = dr.GetInt64(3)
                        Else
                            minNo = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(4)) = " ") And dr.IsDBNull(4) = False Then
                            MSF2.TextMatrix(MSF2.Row, 8) = Format(dr.GetDouble(4), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 8) = 0
                        End If
                        MSF2.TextMatrix(MSF2.Row, 12) = series + Space(1) + minNo
                        If (Not System.Convert.ToString(dr.GetValue(5)) = " ") And dr.IsDBNull(5) = False Then
                            MSF2.TextMatrix(MSF2.Row, 15) = dr.GetInt64(5)
                        Else
                            MSF2.TextMatrix(MSF2.Row, 15) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(6)) = " ") And dr.IsDBNull(6) = False Then
                            MSF2.TextMatrix(MSF2.Row, 17) = dr.GetString(6)
                        Else
                            MSF2.TextMatrix(MSF2.Row, 17) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(7)) = " ") And dr.IsDBNull(7) = False Then
                            ' GetInt32 matches the integer literal selected as Inspectionentno, so
                            ' column 18 gets 0 for every FGM lot.
                            MSF2.TextMatrix(MSF2.Row, 18) = dr.GetInt32(7)
                        Else
                            MSF2.TextMatrix(MSF2.Row, 18) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(8)) = " ") And dr.IsDBNull(8) = False Then
                            MSF2.TextMatrix(MSF2.Row, 19) = VB6.Format(dr.GetDouble(8), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 19) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(9)) = " ") And dr.IsDBNull(9) = False Then
                            MSF2.TextMatrix(MSF2.Row, 20) = dr.GetInt64(9)
                        Else
                            MSF2.TextMatrix(MSF2.Row, 20) = ""
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(10)) = " ") And dr.IsDBNull(10) = False Then
                            MSF2.TextMatrix(MSF2.Row, 4) = VB6.Format(dr.GetDouble(10), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 4) = ""
                        End If

                        If (Not System.Convert.ToString(dr.GetValue(11)) = " ") And dr.IsDBNull(11) = False Then
                            MSF2.TextMatrix(MSF2.Row, 21) = dr.GetInt64(11)
                        Else
                            MSF2.TextMatrix(MSF2.Row, 21) = 0
                        End If
                        If (Not System.Convert.ToString(dr.GetValue(12)) = " ") And dr.IsDBNull(12) = False Then
                            MSF2.TextMatrix(MSF2.Row, 22) = VB6.Format(dr.GetDouble(12), "0.00")
                            MSF2.TextMatrix(MSF2.Row, 25) = VB6.Format(dr.GetDouble(12), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 22) = 0
                        End If

                        totpoqty = totpoqty + Val(MSF2.TextMatrix(MSF2.Row, 22))
                        POQTY5 = totpoqty

                        If (Not System.Convert.ToString(dr.GetValue(13)) = " ") And dr.IsDBNull(13) = False Then
                            MSF2.TextMatrix(MSF2.Row, 23) = VB6.Format(dr.GetDouble(13), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 23) = 0
                        End If

                        If (Not System.Convert.ToString(dr.GetValue(14)) = " ") And dr.IsDBNull(14) = False Then
                            MSF2.TextMatrix(MSF2.Row, 24) = VB6.Format(dr.GetDouble(14), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 24) = 0
                        End If


                        If (Not System.Convert.ToString(dr.GetValue(15)) = " ") And dr.IsDBNull(15) = False Then
                            MSF2.TextMatrix(MSF2.Row, 11) = VB6.Format(dr.GetValue(15), "0.00")
                        Else
                            MSF2.TextMatrix(MSF2.Row, 11) = 0
                        End If

                        MSF2.Rows = MSF2.Rows + 1
                        MSF2.Row = MSF2.Row + 1
                        j = j + 1
                    Loop
                    cn.Close()

                End If
                Dim tot As Double
                Dim i As Integer
                tot = 0
                ' Rows 1 to Rows - 2 skip the header and the trailing blank row. For example, lots
                ' with stock 10, 5.5 and 0 give tot = 15.5, which is stored as 15.50 in MSF1
                ' column 9. Only the database path reaches this point.
                For i = 1 To MSF2.Rows - 2

                    tot = tot + Val(MSF2.TextMatrix(i, 2))
                Next
                MSF1.TextMatrix(MSF1.Row, 9) = VB6.Format(tot, "0.00")
                ' A total of zero or less refuses the item, and column 4 is selected again. MSF2
                ' keeps the lots that were just loaded.
                If tot <= 0 Then
                    cn.Close()
                    MsgBox("Can't Select ! ! !.. Item Stock is " & tot.ToString, MsgBoxStyle.OkOnly, MsgTitle)
                    MSF1.Row = MSF1.Row
                    MSF1.Col = 4
                    SetGridTextBox2()

                    Exit Sub
                End If
            ElseIf lblmode.Text = "EDIT MODE" Then
                ' Edit mode runs no lot query. MSF2 is rebuilt only from MSF3 rows with the same
                ' item code, adding back what this issue had taken.
                MSF2.Rows = 1
                MSF2.Rows = 2
                Dim w As Integer
                Dim lotRow As Integer
                Dim rowOffset As Integer
                lotRow = 1
                w = 1
                For w = 1 To MSF3.Rows - 2
                    If MSF1.TextMatrix(MSF1.Row, 16) = MSF3.TextMatrix(w, 2) Then
                        Dim stockQty As Double
                        Dim issuedQty As Double
                        Dim issueQty As Double
                        Dim recdQty As Double
                        Dim docDate As String
                        Dim docNo As String
                        Dim itemCode As String
                        Dim poNo As String
                        Dim newRate As Double
                        Dim rate As Double
                        Dim mamqty As Double
                        Dim ptotal As Double
                        Dim entNo As String
                        Dim poEntNo As String
                        Dim mnewper As String
                        Dim returnQty As Double
                        Dim purchIssueQty As Double
                        Dim mamqtys As Double


                        stockQty = Val(MSF3.TextMatrix(w, 4))
                        issuedQty = Val(MSF3.TextMatrix(w, 6))
                        issueQty = Val(MSF3.TextMatrix(w, 8))
                        rate = Val(MSF3.TextMatrix(w, 10))
                        docDate = MSF3.TextMatrix(w, 12)
                        docNo = MSF3.TextMatrix(w, 14)
                        itemCode = MSF3.TextMatrix(w, 2)
                        poNo = MSF3.TextMatrix(w, 18)
                        entNo = MSF3.TextMatrix(w, 17)
                        returnQty = Val(MSF3.TextMatrix(w, 19))
                        poEntNo = MSF3.TextMatrix(w, 20)
                        recdQty = Val(MSF3.TextMatrix(w, 21))
                        newRate = Val(MSF3.TextMatrix(w, 22))
                        purchIssueQty = Val(MSF3.TextMatrix(w, 23))
                        ' rowOffset is set only when w = 1, to MSF2.Rows - 2, which is 0 right
                        ' after the reset; otherwise it keeps its initial 0. Targets are therefore
                        ' lotRow itself, so matches at w = 2 and w = 4 land in rows 1 and 2.
                        If w = 1 Then
                            rowOffset = MSF2.Rows - 2
                        End If
                        MSF2.TextMatrix(lotRow + rowOffset, 2) = stockQty.ToString
                        MSF2.TextMatrix(lotRow + rowOffset, 4) = issuedQty.ToString
                        MSF2.TextMatrix(lotRow + rowOffset, 6) = issueQty.ToString
                        MSF2.TextMatrix(lotRow + rowOffset, 7) = issueQty.ToString
                        Dim restoredStock As Double
                        ' The stock shown is the stored stock plus this issue's quantity; for
                        ' example, stock 40 and issue 10 give 50.
                        restoredStock = Val(MSF2.TextMatrix(lotRow + rowOffset, 2)) + Val(MSF2.TextMatrix(lotRow + rowOffset, 6))
                        MSF2.TextMatrix(lotRow + rowOffset, 2) = restoredStock.ToString
                        ' let1 accumulates the restored stock over every matched lot; this handler
                        ' never resets it.
                        let1 = let1 + restoredStock
                        ' The issued total drops by this issue's quantity, for example 25 - 10 =
                        ' 15. The balance in column 14 is restored stock minus issue, for example
                        ' 50 - 10 = 40.
                        MSF2.TextMatrix(lotRow + rowOffset, 4) = (Val(MSF2.TextMatrix(lotRow + rowOffset, 4)) - Val(MSF2.TextMatrix(lotRow + rowOffset, 6))).ToString
                        MSF2.TextMatrix(lotRow + rowOffset, 8) = rate.ToString
                        MSF2.TextMatrix(lotRow + rowOffset, 10) = docDate.ToString
                        MSF2.TextMatrix(lotRow + rowOffset, 12) = docNo.ToString
                        MSF2.TextMatrix(lotRow + rowOffset, 14) = (Val(MSF2.TextMatrix(lotRow + rowOffset, 2)) - Val(MSF2.TextMatrix(lotRow + rowOffset, 6))).ToString
                        MSF2.TextMatrix(lotRow + rowOffset, 15) = itemCode.ToString
                        MSF2.TextMatrix(lotRow + rowOffset, 17) = poNo.ToString
                        MSF2.TextMatrix(lotRow + rowOffset, 19) = returnQty
                        MSF2.TextMatrix(lotRow + rowOffset, 20) = entNo.ToString
                        MSF2.TextMatrix(lotRow + rowOffset, 21) = poEntNo.ToString
                        MSF2.TextMatrix(lotRow + rowOffset, 22) = recdQty.ToString
                        MSF2.TextMatrix(lotRow + rowOffset, 23) = newRate.ToString
                        MSF2.TextMatrix(lotRow + rowOffset, 24) = purchIssueQty.ToString
                        lotRow = lotRow + 1
                        MSF2.Rows = MSF2.Rows + 1
                        MSF2.Row = MSF2.Row + 1
                    End If
                Next w
            End If
            ' This final placement is reached by the database path of insert mode, by edit mode
            ' and by any other mode; the cached path has already exited.
            If cmblifofifo.Text = "FIFO" Then
                MSF1.Row = MSF1.Row
                MSF1.Col = 11
                SetTextBox2()
            Else
                MSF2.Row = 1
                MSF2.Col = 6
                SetTextBox1()
            End If
            Dim cdItem As Integer
            ' The item code is looked up again from the name in MSF1 column 4 to pass to
            ' Stock_Calculation.
            cmd = New SqlCommand("SELECT dbo.MstItm.cditem from Mstitm where itemnme=@itemname", cn)
            cmd.Parameters.AddWithValue("@itemname", MSF1.TextMatrix(MSF1.Row, 4).ToString)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read() = True Then
                ' If the name is not found, cdItem stays 0 and Stock_Calculation still runs with 0.
                cdItem = CInt(dr.Item(0).ToString)

            End If
            ' Final_Stock is read right after this call and compared with the stock in MSF1 column
            ' 9.
            Call Stock_Calculation(cdItem)
            Dim MBResult As MsgBoxResult
            ' Both sides go through two-decimal formatting before Val, so column 9 "15.50" and a
            ' Final_Stock of 15.499 both give 15.5 and count as equal. A mismatch offers
            ' GenerateItemFifo for the item code and then clears the row.
            If Val(MSF1.TextMatrix(MSF1.Row, 9)) = Val(VB6.Format(Final_Stock, "0.00").ToString) Then
            Else
                MBResult = MsgBox("Stock Not Matching .. Want To Generate Stock For This Item..", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, MsgTitle)
                If MBResult = MsgBoxResult.Yes Then
                    Call GenerateItemFifo(cdItem)
                End If
                ' Item number, name, stock, unit and unit name are cleared whatever the answer, so
                ' the item has to be entered again.
                MSF1.TextMatrix(MSF1.Row, 2) = ""
                MSF1.TextMatrix(MSF1.Row, 4) = ""
                MSF1.TextMatrix(MSF1.Row, 9) = ""
                MSF1.TextMatrix(MSF1.Row, 6) = ""
                MSF1.TextMatrix(MSF1.Row, 7) = ""
                MSF1.Row = MSF1.Row
                MSF1.Col = 4
                SetGridTextBox2()
                Exit Sub
            End If
        End If
    End Sub
End Class
End Namespace
