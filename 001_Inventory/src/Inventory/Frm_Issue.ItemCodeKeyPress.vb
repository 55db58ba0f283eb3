' Handles the Enter key in the item-code editor of the issue grid MSF1. It checks the typed item,
' fills the row's details from the database and loads the item's stock lots into the lot grid
' MSF2, where issue quantities are then entered. In insert mode, lots come from MSF3 when it
' already holds some for the item; otherwise they come from three TrnMINL queries (opening,
' inspected and finished-goods lots) appended one after another. In edit mode, MSF2 is rebuilt
' from MSF3 with this document's own issue added back. MSF1 column 16 holds the item's internal
' code, which links the row to MSF3 column 2 and MSF2 column 15. The row's stock is then compared
' with Final_Stock after Stock_Calculation runs, and on a mismatch the row is cleared.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_Issue
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Acts only on Enter; any other key leaves the method with nothing done. Each exit hands focus
    ''' to another editor. The issue-by box gets it when the grid is full or the code is blank.
    ''' Column 2 of the same row gets it for an unknown, blocked or mismatched item. Otherwise
    ''' column 11 of MSF1 gets it when the combo reads FIFO, and MSF2 row 1 column 6 gets it for any
    ''' other value. The shared cmd, dr, cn and sql objects are not declared here, so every query
    ''' reuses the same connection.
    ''' </summary>
    Private Sub gridtxtitemcode_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtitemcode.TKeyPress
        Dim cdItem As Integer
        ' Row shift for lots copied from MSF3. It is captured once, on the first pass of the copy
        ' loop.
        Dim rowOffset As Integer
        ' MSF1 keeps one blank row after its filled rows, so Rows - 2 is the index of the last
        ' filled row.
        Dim lastFilledRow As Integer
        Dim rowItemNo As String
        Dim i As Integer
        Dim j As Integer
        Dim gm As Integer
        Dim gm1 As Integer
        ' Counts lots copied from MSF3, starting at 1, so it ends one past the number copied.
        Dim lotRow As Integer
        Dim rt1 As Integer
        Dim lotSerial As Integer
        Dim recdTotal As Double
        Dim tot As Double
        Dim series As String
        Dim minNo As String
        ' Fields of one held lot, read from MSF3 and written to the same lot row in MSF2.
        Dim stockQty, issuedQty, issueQty, rate, balanceQty, returnQty, recdQty, newRate, purchIssueQty As Double
        Dim docDate, docNo, itemCode, poNo, entNo, poEntNo As String
        ' Edit-mode figures: the lot's stock with this document's issue added back, and the
        ' quantity issued by others.
        Dim restoredStock, priorIssued As Double

        ' Key code 13 is Enter. Nothing else triggers the lookup.
        If Asc(e.KeyChar) = 13 Then


            ' Row 0 is the header and one blank row always trails the filled rows. So Rows = 10
            ' means rows 1 to 8 are filled, which is the eight-item limit in the message. The lot
            ' grid is hidden and the user moves on to the issue-by field instead of adding a ninth
            ' item.
            If MSF1.Rows = 10 Then
                MsgBox("Please you can't More Then 8 Item Issue", MsgBoxStyle.Information, MsgTitle)
                MSF2.Visible = False
                LBMessage.Text = "Enter The Issue By"
                gridtxtitemcode.Visible = False
                gridtxtissueby.TextBox1.Focus()
                Exit Sub
            End If
            ' Writes the typed code into MSF1's current cell. The checks below read it back from
            ' column 2 of the current row.
            MSF1.Text = gridtxtitemcode.TextBox1.Text

            ' Setting Rows to 1 drops every lot row, and setting it to 2 gives back one blank row,
            ' so each lookup starts with an empty MSF2.
            MSF2.Rows = 1
            MSF2.Rows = 2
            ' A blank code cell skips validation and moves editing on to column 4 of the same row.
            If MSF1.TextMatrix(MSF1.Row, 2) = "" Then

                MSF1.Col = 4
                MSF1.Row = MSF1.Row
                SetGridTextBox2()

                Exit Sub

            End If

            ' An empty editor ends item entry: the lot grid and the editor are hidden and focus
            ' goes to the issue-by field.
            If gridtxtitemcode.TextBox1.Text = "" Then
                MSF2.Visible = False
                LBMessage.Text = "Enter The Issue By"
                gridtxtitemcode.Visible = False
                gridtxtissueby.TextBox1.Focus()
                Exit Sub
            End If

            ' Existence check only. The item number must match MstItm exactly as typed. The
            ' details are read later by separate queries.
            cmd = New SqlCommand("select itemno from mstitm where itemno=@itemno", cn)
            cmd.Parameters.AddWithValue("@itemno", Me.gridtxtitemcode.TextBox1.Text)
            ' SqlConnection.Open throws InvalidOperationException on a connection that is already
            ' open. The shared cn is therefore closed before each Open, and the same Close/Open
            ' pair comes before each query below.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            ' For an unknown item the connection is closed and editing goes back to column 2 of
            ' the same row, keeping the typed text.
            If dr.Read = False Then
                cn.Close()
                MsgBox("Please Enter Valid Item No.", MsgBoxStyle.OkOnly, MsgTitle)
                MSF1.Row = MSF1.Row
                MSF1.Col = 2
                SetGridTextBox1()
                Exit Sub
            Else
                cn.Close()
                lastFilledRow = MSF1.Rows - 2
                ' Only a row past the last filled one, the trailing blank row, is a new entry.
                ' Retyping the code of an existing row skips the duplicate scan.
                If MSF1.Row > lastFilledRow Then
                    ' Scans every filled row. The new row lies beyond Rows - 2, so it is never
                    ' compared with itself: with Rows = 5, rows 1 to 3 are checked while the
                    ' current row is 4.
                    For i = 1 To MSF1.Rows - 2
                        rowItemNo = MSF1.TextMatrix(i, 2)
                        If MSF1.TextMatrix(MSF1.Row, 2) = rowItemNo Then
                            ' A duplicate clears the editor and leaves the method before any
                            ' lookup, so the grid row keeps whatever it held.
                            MsgBox("Item No. Can't Be Reapeted", MsgBoxStyle.OkOnly, MsgTitle)
                            gridtxtitemcode.TextBox1.Text = ""
                            gridtxtitemcode.gridvis()
                            Exit Sub
                        End If
                    Next i
                    ' The editor is placed before any data loads, and the same choice is made
                    ' again once loading ends. FIFO goes to MSF1 column 11. Any other combo text
                    ' goes to MSF2 row 1 column 6.
                    If cmblifofifo.Text = "FIFO" Then
                        gridtxtitemcode.Visible = False
                        MSF1.Row = MSF1.Row
                        MSF1.Col = 11
                        SetTextBox2()
                    Else
                        gridtxtitemcode.Visible = False
                        MSF2.Row = 1
                        MSF2.Col = 6
                        SetTextBox1()
                    End If
                Else
                    ' Same editor placement for a row that was already filled.
                    If cmblifofifo.Text = "FIFO" Then
                        gridtxtitemcode.Visible = False
                        MSF1.Row = MSF1.Row
                        MSF1.Col = 11
                        SetTextBox2()


                    Else

                        gridtxtitemcode.Visible = False
                        MSF2.Row = 1
                        MSF2.Col = 6
                        SetTextBox1()
                    End If

                End If

                ' Insert mode loads lots from MSF3 or the database. Edit mode, further down,
                ' rebuilds them only from MSF3.
                If lblmode.Text = "INSERT MODE" Then

                    ' Problematic Item Insertion Defect
                    cmd = New SqlClient.SqlCommand("select entno from  trnsubissuel inner join mstitm on trnsubissuel.cditem= mstitm.cditem where mstitm.ItemNo=@itemno and (pqty<0 or issue<0)", cn)
                    ' In the query above, a row matches when the item number fits and either pqty
                    ' or issue is negative. Any match blocks the item in insert mode.
                    cmd.Parameters.AddWithValue("@itemno", Me.gridtxtitemcode.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    ' A single matching sub-issue line is enough to refuse the item. Editing goes
                    ' back to column 2 without loading anything.
                    If dr.Read = True Then
                        MsgBox("This is Problematic Item Please Contact Admin..")
                        MSF1.Row = MSF1.Row
                        MSF1.Col = 2
                        SetGridTextBox1()
                        Exit Sub
                    End If


                    ' Summary from the inspection chain (inspection, intimation, MIN, MIN lines)
                    ' for this branch, counting only inspections dated on or before the issue
                    ' date. Its stock is SUM(AppUnitqty) + SUM(IssRQty) + SUM(PreYearReturn) -
                    ' SUM(PreYearIssue), with no Issueunitqty term. In insert mode the figure
                    ' written to column 9 is later replaced by the sum of the lot stocks.
                    cmd = New SqlClient.SqlCommand("SELECT dbo.MstItm.ItemNmE, dbo.MstItm.Unit, dbo.MstGen.Name, " & _
                       "SUM(dbo.TrnMINL.AppUnitqty)+ SUM(TrnMINL.IssRQty)+ SUM(TrnMINL.PreYearReturn)" & _
                      "-SUM(TrnMINL.PreYearIssue) AS stock, dbo.MstItm.CdItem " & _
                        "FROM dbo.TrnInspection INNER JOIN dbo.TrnIntimation ON dbo.TrnInspection.IRNo = dbo.TrnIntimation.CdIRNo AND " & _
                        "dbo.TrnInspection.IRSeries = dbo.TrnIntimation.IRSeries INNER JOIN dbo.TrnMIN ON dbo.TrnIntimation.MinNo = dbo.TrnMIN.CdMINNo " & _
                        "AND dbo.TrnIntimation.Minseries = dbo.TrnMIN.Series INNER JOIN dbo.TrnMINL ON dbo.TrnMIN.EntNo = dbo.TrnMINL.EntNo INNER JOIN " & _
                        "dbo.MstItm ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID " & _
                        "WHERE dbo.MstGen.MstName = 'unit' AND dbo.MstItm.Data = 'ITM' " & _
                        "AND dbo.TrnInspection.IsEditDel = 'C' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' and dbo.TrnInspection.Branch = @branchno " & _
                        "AND dbo.TrnIntimation.Branch = @branchno AND dbo.TrnMINL.IsEditDel = 'C' AND  dbo.TrnMIN.Branchno = @branchno " & _
                        "and  dbo.MstItm.ItemNo=@itemno AND dbo.TrnInspection.ICDate <= @issuedt " & _
                        "GROUP BY dbo.MstItm.ItemNmE, dbo.MstItm.Unit, dbo.MstGen.Name, dbo.MstItm.CdItem", cn)
                    ' A Nothing branchno is sent as an empty string. A parameter added with a
                    ' Nothing value goes to SQL Server as not supplied and the command fails.
                    cmd.Parameters.AddWithValue("@branchno", If(branchno, ""))
                    cmd.Parameters.AddWithValue("@itemno", gridtxtitemcode.TextBox1.Text)
                    ' The issue-date text is formatted as day, abbreviated month name and
                    ' four-digit year for the ICDate comparison.
                    cmd.Parameters.AddWithValue("@issuedt", VB6.Format(mktissuedt.Text, "dd/mmm/yyyy"))
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    ' When the inspected summary has a row, MSF2 is shown and only columns 0, 4,
                    ' 6, 7, 9 and 16 of the MSF1 row are filled. Both fallback queries are then
                    ' skipped.
                    If dr.Read = True Then
                        MSF2.Visible = True

                        ' Column 0 shows the row index as the item's serial number.
                        MSF1.TextMatrix(MSF1.Row, 0) = MSF1.Row
                        ' A value of exactly one space, or DBNull, counts as missing. And does not
                        ' short-circuit, but Convert.ToString of DBNull returns an empty string,
                        ' so the first test does not throw on null. The same test guards every
                        ' column read in this method.
                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                            MSF1.TextMatrix(MSF1.Row, 4) = Convert.ToString(dr.GetString(0))
                        Else
                            MSF1.TextMatrix(MSF1.Row, 4) = ""
                        End If
                        ' Column 6 takes MstItm.Unit, and column 7 takes the MstGen name of the
                        ' purchase unit.
                        If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                            MSF1.TextMatrix(MSF1.Row, 6) = dr.GetString(1)
                        Else
                            MSF1.TextMatrix(MSF1.Row, 6) = ""
                        End If
                        If Not Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                            MSF1.TextMatrix(MSF1.Row, 7) = Convert.ToString(dr.GetString(2))
                        Else
                            MSF1.TextMatrix(MSF1.Row, 7) = ""
                        End If
                        If Not Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                            ' GetDouble reads the value without conversion, so the summed
                            ' expression has to come back as float. Any other numeric type makes
                            ' GetDouble throw InvalidCastException.
                            MSF1.TextMatrix(MSF1.Row, 9) = dr.GetDouble(3)
                        Else
                            MSF1.TextMatrix(MSF1.Row, 9) = 0
                        End If
                        If Not Convert.ToString(dr.GetValue(4)) = " " And Not dr.IsDBNull(4) Then
                            ' The internal item code is read as Int64 and stored as text. MSF3
                            ' rows and MSF2 lots are matched against this text.
                            MSF1.TextMatrix(MSF1.Row, 16) = dr.GetInt64(4)
                        Else
                            MSF1.TextMatrix(MSF1.Row, 16) = ""
                        End If
                    Else
                        ' No inspected summary: the connection is closed and the item falls back
                        ' to MIN lines that need no inspection.
                        cn.Close()
                        ' Fallback summary over MIN lines alone, with no inspection or date
                        ' filter. Here Issueunitqty and PreYearIssue are subtracted line by line:
                        ' lines (App 100, Issue 30) and (App 50, PreYearIssue 10) with no returns
                        ' give 70 + 40 = 110. The branch test divides EntNo by 1000000 and negates
                        ' it. With integer entry numbers the division truncates, so EntNo -3000125
                        ' gives -3, then 3, and matches branch 3.
                        cmd = New SqlClient.SqlCommand("SELECT dbo.MstItm.ItemNmE, dbo.MstItm.Unit, dbo.MstGen.Name,  " & _
                       "SUM(dbo.TrnMINL.appUnitQty - dbo.TrnMINL.Issueunitqty-TrnMINL.PreYearIssue)+ SUM(TrnMINL.IssRQty)+ SUM(TrnMINL.PreYearReturn)" & _
                                    "AS stock, dbo.MstItm.CdItem " & _
                                    "FROM dbo.TrnMINL INNER JOIN dbo.MstItm ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen " & _
                                    "ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID WHERE dbo.MstGen.MstName = 'unit' AND dbo.MstItm.Data = 'ITM' " & _
                            "AND dbo.TrnMINL.IsEditDel = 'C' and dbo.TrnMINL.EntNo / 1000000 * - 1 = @branch AND dbo.MstItm.ItemNo=@itemno GROUP BY " & _
                             "dbo.MstItm.ItemNmE, dbo.MstItm.Unit, dbo.MstGen.Name, dbo.MstItm.CdItem", cn)
                        ' The branch is passed as text, and SQL Server converts it for the
                        ' comparison with the integer expression.
                        cmd.Parameters.AddWithValue("@branch", branch.ToString)
                        cmd.Parameters.AddWithValue("@itemno", gridtxtitemcode.TextBox1.Text)


                        cn.Open()
                        dr = cmd.ExecuteReader
                        ' With no row, MSF1's columns stay as they were. The opening-lot check
                        ' below still decides whether the item can go on.
                        If dr.Read = True Then
                            MSF2.Visible = True

                            MSF1.TextMatrix(MSF1.Row, 0) = MSF1.Row
                            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                                MSF1.TextMatrix(MSF1.Row, 4) = Convert.ToString(dr.GetString(0))

                            Else
                                MSF1.TextMatrix(MSF1.Row, 4) = ""

                            End If
                            If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                                MSF1.TextMatrix(MSF1.Row, 6) = dr.GetString(1)
                            Else
                                MSF1.TextMatrix(MSF1.Row, 6) = ""

                            End If
                            If Not Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                                MSF1.TextMatrix(MSF1.Row, 7) = dr.GetString(2)
                            Else
                                MSF1.TextMatrix(MSF1.Row, 7) = ""

                            End If
                            If Not Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                                MSF1.TextMatrix(MSF1.Row, 9) = dr.GetDouble(3)
                            Else
                                MSF1.TextMatrix(MSF1.Row, 9) = 0
                            End If

                            If Not Convert.ToString(dr.GetValue(4)) = " " And Not dr.IsDBNull(4) Then
                                MSF1.TextMatrix(MSF1.Row, 16) = dr.GetInt64(4)
                            Else
                                MSF1.TextMatrix(MSF1.Row, 16) = ""

                            End If
                        End If
                        cn.Close()

                        cn.Close()
                        ' Runs whether or not the fallback summary found a row. When the inspected
                        ' summary is empty, the item can go on only if this branch has at least
                        ' one opening ('OPN') line with a positive balance. Only the existence of
                        ' a row is used here; the lots themselves are loaded later.
                        cmd = New SqlClient.SqlCommand("select TrnMINL.AppUnitqty + TrnMINL.PreYearReturn - TrnMINL.Issueunitqty - TrnMinl.PreYearIssue + TrnMINL.IssRqty AS stock, " & _
                                      "dbo.TrnMINL.NewUrate, dbo.MstItm.CdItem, dbo.TrnMINL.CdPONo,dbo.TrnMINL.IssRQty , dbo.TrnMINL.Issueunitqty , " & _
                                      "dbo.TrnMINL.EntNo, dbo.TrnMINL.Data,dbo.TrnMINL.RecdQty, dbo.TrnMINL.NewRate " & _
                                   "FROM dbo.MstItm INNER JOIN " & _
                                     "dbo.TrnMINL ON dbo.MstItm.CdItem = dbo.TrnMINL.CdItem WHERE " & _
                                  "dbo.MstItm.ItemNo = @itemno AND dbo.TrnMINL.Data = 'OPN' and dbo.TrnMINL.EntNo / 1000000 * - 1 =@branch and " & _
                                  " dbo.TrnMINL.IsEditDel = 'C' and TrnMINL.AppUnitqty + TrnMINL.PreYearReturn - TrnMINL.Issueunitqty - TrnMinl.PreYearIssue + TrnMINL.IssRqty>0 ORDER BY dbo.TrnMINL.AutoNo", cn)
                        cmd.Parameters.AddWithValue("@itemno", gridtxtitemcode.TextBox1.Text)
                        cmd.Parameters.AddWithValue("@branch", branch.ToString)


                        cn.Open()
                        dr = cmd.ExecuteReader

                        If dr.Read = True Then

                            MSF2.Visible = True
                        Else

                            cn.Close()
                            ' Rejects the item: MSF2 is emptied, the stock box hidden, the editor
                            ' cleared and editing sent back to column 2.
                            MsgBox("Please Check whether Inspection Process Is Completed Or Not Of Given Item No. Or Issue Date Must Be Greater Than Inspection Date", MsgBoxStyle.OkOnly, MsgTitle)
                            MSF2.Rows = 1
                            MSF2.Rows = 2
                            txtstock.Visible = False
                            gridtxtitemcode.TextBox1.Text = ""
                            gridtxtitemcode.gridvis()
                            gridtxtitemcode.TextBox1.Focus()
                            MSF1.Row = MSF1.Row
                            MSF1.Col = 2
                            SetGridTextBox1()
                            Exit Sub
                        End If
                    End If

                    ' Closes the connection whichever summary path ran.
                    cn.Close()

                    gm1 = Val(MSF1.TextMatrix(MSF1.Row, 9))
                    ' Copies any lots MSF3 already holds for this item into MSF2, in MSF3's row
                    ' order. A lot matches when MSF3 column 2 equals MSF1 column 16. The scan
                    ' stops at Rows - 2, so MSF3's last row is never read.
                    lotRow = 1
                    For i = 1 To MSF3.Rows - 2
                        If MSF3.TextMatrix(i, 2) = MSF1.TextMatrix(MSF1.Row, 16) Then
                            ' The first match empties MSF2 again before any held lot is written.
                            If lotRow = 1 Then
                                MSF2.Rows = 1
                                MSF2.Rows = 2
                            End If


                            ' These cells go straight into Double variables, which under Option
                            ' Strict Off converts the text and throws InvalidCastException on
                            ' blank or non-numeric text. Columns 21 to 23 go through Val, which
                            ' gives 0 for such text.
                            stockQty = MSF3.TextMatrix(i, 4)
                            issuedQty = MSF3.TextMatrix(i, 6)
                            issueQty = MSF3.TextMatrix(i, 8)
                            rate = MSF3.TextMatrix(i, 10)
                            docDate = MSF3.TextMatrix(i, 12)
                            docNo = MSF3.TextMatrix(i, 14)
                            ' Quantity left in the lot after the issue being entered: stock 50
                            ' with issue 20 gives 30.
                            balanceQty = stockQty - issueQty

                            itemCode = MSF3.TextMatrix(i, 2)
                            poNo = MSF3.TextMatrix(i, 18)
                            entNo = MSF3.TextMatrix(i, 17)
                            returnQty = MSF3.TextMatrix(i, 19)
                            poEntNo = MSF3.TextMatrix(i, 20)

                            recdQty = Val(MSF3.TextMatrix(i, 21))
                            newRate = Val(MSF3.TextMatrix(i, 22))
                            purchIssueQty = Val(MSF3.TextMatrix(i, 23))

                            ' Taken only on the first pass, while MSF2 still has just its header
                            ' and the blank row set above. rowOffset is then 0 and the n-th
                            ' matching lot lands on row n.
                            If i = 1 Then
                                rowOffset = MSF2.Rows - 2
                            End If
                            ' MSF2 columns: 2 stock, 4 already issued, 6 quantity to issue now
                            ' (where the lot editor opens), 7 copy of that quantity, 8 rate, 10
                            ' document date, 12 document number, 14 balance, 15 item code, 17 PO
                            ' number, 19 return quantity, 20 entry number, 21 PO entry number, 22
                            ' received, 23 new rate, 24 purchase-issue quantity.
                            MSF2.TextMatrix(lotRow + rowOffset, 2) = stockQty.ToString
                            MSF2.TextMatrix(lotRow + rowOffset, 4) = issuedQty.ToString
                            MSF2.TextMatrix(lotRow + rowOffset, 6) = issueQty.ToString
                            MSF2.TextMatrix(lotRow + rowOffset, 7) = issueQty.ToString
                            MSF2.TextMatrix(lotRow + rowOffset, 8) = rate.ToString
                            MSF2.TextMatrix(lotRow + rowOffset, 10) = docDate.ToString
                            MSF2.TextMatrix(lotRow + rowOffset, 12) = docNo.ToString
                            MSF2.TextMatrix(lotRow + rowOffset, 14) = balanceQty.ToString
                            MSF2.TextMatrix(lotRow + rowOffset, 15) = itemCode.ToString
                            MSF2.TextMatrix(lotRow + rowOffset, 17) = poNo.ToString
                            MSF2.TextMatrix(lotRow + rowOffset, 19) = returnQty
                            MSF2.TextMatrix(lotRow + rowOffset, 20) = entNo.ToString
                            MSF2.TextMatrix(lotRow + rowOffset, 21) = poEntNo.ToString

                            MSF2.TextMatrix(lotRow + rowOffset, 22) = recdQty.ToString
                            MSF2.TextMatrix(lotRow + rowOffset, 23) = newRate.ToString
                            MSF2.TextMatrix(lotRow + rowOffset, 24) = purchIssueQty.ToString
                            ' Appending a row and moving down keeps one blank row after the last
                            ' lot, which the Rows - 2 bounds elsewhere rely on.
                            MSF2.Rows = MSF2.Rows + 1
                            MSF2.Row = MSF2.Row + 1


                            lotRow = lotRow + 1
                        End If
                    Next i

                    If lotRow = 0 Then
                        MSF2.Row = 1
                        MSF2.Col = 6
                        SetTextBox1()
                        Exit Sub

                    End If

                    ' Serial numbering restarts at 1 and the received total at 0 before any
                    ' database lots are loaded.
                    lotSerial = 1
                    recdTotal = 0

                    ' Fewer than three rows means MSF3 supplied no lots for the item, so the lots
                    ' are read from the database. Otherwise the held lots stand and none of the
                    ' three queries runs.
                    If MSF2.Rows < 3 Then


                        ' Opening lots ('OPN') of this branch with a positive balance per line,
                        ' computed as App + PreYearReturn - Issueunitqty - PreYearIssue + IssRqty.
                        ' For example, 100 + 0 - 40 - 0 + 5 = 65 keeps the line, and a result of 0
                        ' drops it. These lots get no date, and column 12 receives the Data value,
                        ' so it reads OPN.
                        cmd = New SqlClient.SqlCommand("SELECT dbo.TrnMINL.AppUnitQty + TrnMINL.PreYearReturn - dbo.TrnMINL.Issueunitqty -dbo.TrnMINL.PreYearIssue + TrnMINL.IssRqty AS stock, " & _
                       "dbo.TrnMINL.NewUrate, dbo.MstItm.CdItem, dbo.TrnMINL.CdPONo,dbo.TrnMINL.IssRQty, dbo.TrnMINL.Issueunitqty , dbo.TrnMINL.EntNo, dbo.TrnMINL.Data, dbo.TrnMINL.RecdQty, dbo.TrnMINL.NewRate, dbo.TrnMINL.Purchissueqty, trnminl.autono" & _
                       " FROM dbo.TrnMINL INNER JOIN " & _
                       "dbo.MstItm ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem WHERE dbo.MstItm.Data = 'ITM' AND dbo.MstItm.ItemNo = @itemno and dbo.TrnMINL.EntNo / 1000000 * - 1 = @branch AND dbo.TrnMINL.Data = 'OPN' " & _
                       " AND dbo.TrnMINL.IsEditDel = 'C' and dbo.TrnMINL.AppUnitQty + TrnMINL.PreYearReturn - dbo.TrnMINL.Issueunitqty -dbo.TrnMINL.PreYearIssue + TrnMINL.IssRqty>0 ORDER BY dbo.TrnMINL.AutoNo", cn)
                        cmd.Parameters.AddWithValue("@itemno", gridtxtitemcode.TextBox1.Text)
                        cmd.Parameters.AddWithValue("@branch", branch.ToString)



                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader

                        ' Lots are appended in AutoNo order. Each one fills the current row, then
                        ' a row is added and the cursor moves down, so a blank row always follows
                        ' the last lot. lotSerial numbers the lots across all three queries.
                        Do While dr.Read = True

                            ' For opening lots, column 4 takes Issueunitqty, column 19 IssRQty,
                            ' column 20 the line's EntNo and column 11 AutoNo. Columns 6, 10 and
                            ' 14 stay blank.
                            MSF2.TextMatrix(MSF2.Row, 0) = lotSerial.ToString
                            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                                MSF2.TextMatrix(MSF2.Row, 2) = dr.GetDouble(0)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 2) = 0
                            End If
                            If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                                ' The rate is shown with two decimals. A missing rate is written
                                ' as a bare 0.
                                MSF2.TextMatrix(MSF2.Row, 8) = Format$(dr.GetDouble(1), "0.00")
                            Else
                                MSF2.TextMatrix(MSF2.Row, 8) = 0
                            End If
                            If Not Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                                MSF2.TextMatrix(MSF2.Row, 15) = dr.GetInt64(2)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 15) = ""
                            End If
                            If Not Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                                MSF2.TextMatrix(MSF2.Row, 17) = dr.GetString(3)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 17) = ""

                            End If

                            If Not Convert.ToString(dr.GetValue(4)) = " " And Not dr.IsDBNull(4) Then
                                MSF2.TextMatrix(MSF2.Row, 19) = dr.GetDouble(4)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 19) = ""
                            End If
                            If Not Convert.ToString(dr.GetValue(5)) = " " And Not dr.IsDBNull(5) Then
                                MSF2.TextMatrix(MSF2.Row, 4) = dr.GetDouble(5)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 4) = ""
                            End If
                            If Not Convert.ToString(dr.GetValue(6)) = " " And Not dr.IsDBNull(6) Then
                                MSF2.TextMatrix(MSF2.Row, 20) = dr.GetInt64(6)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 20) = ""
                            End If


                            If Not Convert.ToString(dr.GetValue(7)) = " " And Not dr.IsDBNull(7) Then
                                MSF2.TextMatrix(MSF2.Row, 12) = dr.GetString(7)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 12) = ""
                            End If
                            If Not Convert.ToString(dr.GetValue(8)) = " " And Not dr.IsDBNull(8) Then
                                ' The received quantity goes to column 22 and also to column 25.
                                ' Column 25 is written only when the value is present.
                                MSF2.TextMatrix(MSF2.Row, 22) = dr.GetDouble(8)
                                MSF2.TextMatrix(MSF2.Row, 25) = dr.GetDouble(8)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 22) = 0
                            End If
                            If Not Convert.ToString(dr.GetValue(9)) = " " And Not dr.IsDBNull(9) Then
                                MSF2.TextMatrix(MSF2.Row, 23) = dr.GetDouble(9)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 23) = 0
                            End If
                            If Not Convert.ToString(dr.GetValue(10)) = " " And Not dr.IsDBNull(10) Then
                                MSF2.TextMatrix(MSF2.Row, 24) = dr.GetDouble(10)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 24) = 0
                            End If
                            If Not Convert.ToString(dr.GetValue(11)) = " " And Not dr.IsDBNull(11) Then
                                ' AutoNo is read through Item, so it is accepted whatever its
                                ' numeric type.
                                MSF2.TextMatrix(MSF2.Row, 11) = dr.Item(11)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 11) = 0
                            End If
                            MSF2.Rows = MSF2.Rows + 1
                            MSF2.Row = MSF2.Row + 1
                            lotSerial = lotSerial + 1
                        Loop
                        cn.Close()
                        ' MIN lines that passed inspection in this branch on or before the issue
                        ' date, with the same positive-balance rule. Unlike the opening query, it
                        ' has no TrnMINL.Data filter and no EntNo branch test. The branch comes
                        ' from TrnMIN, TrnIntimation and TrnInspection.
                        cmd = New SqlClient.SqlCommand("SELECT dbo.TrnMINL.AppUnitqty  + TrnMINL.PreYearReturn - dbo.TrnMINL.Issueunitqty-dbo.TrnMINL.PreYearIssue + TrnMINL.IssRqty AS stock, " & _
                        "dbo.TrnInspection.ICDate, dbo.TrnMIN.Series, dbo.TrnMIN.CdMINNo,dbo.TrnMINL.NewUrate," & _
                        " dbo.MstItm.CdItem, dbo.TrnMINL.CdPONo, dbo.TrnInspection.EntNo,dbo.TrnMINL.IssRQty, " & _
                        "dbo.TrnInspection.MinEntNo,dbo.TrnMINL.Issueunitqty ,dbo.TrnMINL.POEntNo,dbo.TrnMINL.RecdQty, dbo.TrnMINL.NewRate,dbo.TrnMINL.Purchissueqty, TrnMINL.Autono " & _
                        "FROM dbo.TrnInspection INNER JOIN " & _
                        "dbo.TrnMINL INNER JOIN dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo INNER JOIN " & _
                        "dbo.MstItm ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem INNER JOIN " & _
                         "dbo.TrnIntimation ON dbo.TrnMIN.EntNo = dbo.TrnIntimation.MINEntno ON dbo.TrnInspection.IntimationEntno = dbo.TrnIntimation.EntNo WHERE " & _
                         "dbo.TrnInspection.IsEditDel = 'C' AND dbo.TrnIntimation.IsEditDel = 'C' AND " & _
                        "dbo.TrnMIN.IsEditDel = 'C' AND dbo.TrnMIN.Branchno = @branchno AND dbo.TrnIntimation.Branch = @branchno AND " & _
                        "dbo.TrnInspection.Branch = @branchno and dbo.MstItm.Data = 'ITM' AND dbo.MstItm.ItemNo = @itemno and " & _
                        "dbo.TrnMINL.AppUnitQty + TrnMINL.PreYearReturn - dbo.TrnMINL.Issueunitqty -dbo.TrnMINL.PreYearIssue + TrnMINL.IssRqty>0  " & _
                        " and  dbo.TrnInspection.ICDate <= @issuedt ORDER BY dbo.Trnminl.AutoNo", cn)
                        cmd.Parameters.AddWithValue("@branchno", If(branchno, ""))
                        cmd.Parameters.AddWithValue("@itemno", gridtxtitemcode.TextBox1.Text)
                        ' Here the issue date is formatted as year/month/day, not the
                        ' day/month-name/year form of the summary query.
                        cmd.Parameters.AddWithValue("@issuedt", VB6.Format(mktissuedt.Text, "yyyy/mm/dd"))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        Do While dr.Read = True

                            MSF2.TextMatrix(MSF2.Row, 0) = lotSerial.ToString

                            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                                MSF2.TextMatrix(MSF2.Row, 2) = dr.GetDouble(0)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 2) = 0
                            End If
                            If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                                ' Inspection date, with the time part dropped.
                                MSF2.TextMatrix(MSF2.Row, 10) = VB6.Format(dr.GetDateTime(1).Date, "dd/mm/yyyy")
                            Else
                                MSF2.TextMatrix(MSF2.Row, 10) = ""
                            End If
                            If Not Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                                series = dr.GetString(2)
                            Else
                                series = ""
                            End If
                            If Not Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                                ' The Int64 MIN number is converted to text for the document
                                ' number.
                                minNo = dr.GetInt64(3)
                            Else
                                minNo = ""
                            End If

                            If Not Convert.ToString(dr.GetValue(4)) = " " And Not dr.IsDBNull(4) Then
                                MSF2.TextMatrix(MSF2.Row, 8) = Format$(dr.GetDouble(4), "0.00")
                            Else
                                MSF2.TextMatrix(MSF2.Row, 8) = 0
                            End If


                            ' The document number is series and MIN number joined by one space:
                            ' series A and number 15 give "A 15". If both are missing, the cell
                            ' holds a single space.
                            MSF2.TextMatrix(MSF2.Row, 12) = series & Space(1) & minNo


                            If Not Convert.ToString(dr.GetValue(5)) = " " And Not dr.IsDBNull(5) Then
                                MSF2.TextMatrix(MSF2.Row, 15) = dr.GetInt64(5)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 15) = ""
                            End If
                            If Not Convert.ToString(dr.GetValue(6)) = " " And Not dr.IsDBNull(6) Then
                                MSF2.TextMatrix(MSF2.Row, 17) = dr.GetString(6)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 17) = ""
                            End If

                            If Not Convert.ToString(dr.GetValue(7)) = " " And Not dr.IsDBNull(7) Then
                                ' Column 18 holds the inspection entry number, column 20 the MIN
                                ' entry number and column 21 the PO entry number.
                                MSF2.TextMatrix(MSF2.Row, 18) = dr.GetInt64(7)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 18) = ""
                            End If

                            If Not Convert.ToString(dr.GetValue(8)) = " " And Not dr.IsDBNull(8) Then
                                MSF2.TextMatrix(MSF2.Row, 19) = dr.GetDouble(8)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 19) = ""
                            End If

                            If Not Convert.ToString(dr.GetValue(9)) = " " And Not dr.IsDBNull(9) Then
                                MSF2.TextMatrix(MSF2.Row, 20) = dr.GetInt64(9)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 20) = ""
                            End If

                            If Not Convert.ToString(dr.GetValue(10)) = " " And Not dr.IsDBNull(10) Then
                                MSF2.TextMatrix(MSF2.Row, 4) = dr.GetDouble(10)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 4) = ""
                            End If
                            If Not Convert.ToString(dr.GetValue(11)) = " " And Not dr.IsDBNull(11) Then
                                MSF2.TextMatrix(MSF2.Row, 21) = dr.GetInt64(11)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 21) = 0
                            End If


                            If Not Convert.ToString(dr.GetValue(12)) = " " And Not dr.IsDBNull(12) Then
                                MSF2.TextMatrix(MSF2.Row, 22) = dr.GetDouble(12)
                                MSF2.TextMatrix(MSF2.Row, 25) = dr.GetDouble(12)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 22) = 0
                            End If
                            ' Overwritten for every inspected lot, so after this loop POQTY5 holds
                            ' the last lot's received quantity, or 0 when it was missing.
                            POQTY5 = Val(MSF2.TextMatrix(MSF2.Row, 22))

                            If Not Convert.ToString(dr.GetValue(13)) = " " And Not dr.IsDBNull(13) Then
                                MSF2.TextMatrix(MSF2.Row, 23) = dr.GetDouble(13)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 23) = 0
                            End If

                            If Not Convert.ToString(dr.GetValue(14)) = " " And Not dr.IsDBNull(14) Then
                                MSF2.TextMatrix(MSF2.Row, 24) = dr.GetDouble(14)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 24) = 0
                            End If
                            If Not Convert.ToString(dr.GetValue(15)) = " " And Not dr.IsDBNull(15) Then
                                MSF2.TextMatrix(MSF2.Row, 11) = dr.Item(15)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 11) = 0
                            End If


                            MSF2.Rows = MSF2.Rows + 1
                            MSF2.Row = MSF2.Row + 1
                            lotSerial = lotSerial + 1

                        Loop
                        cn.Close()

                        ' Output from Genralised MIN
                        rt1 = Val(MSF1.TextMatrix(MSF1.Row, 9))

                        ' Completed finished-goods MIN lines ('FGM' with TransNm 'Complete') of
                        ' this branch with a positive balance, dated by MINDt. No issue-date
                        ' filter applies. The inspection-entry column is the literal 0, since
                        ' these lines pass through no inspection.
                        sql = "SELECT TrnMINL.AppUnitqty - TrnMINL.Issueunitqty - TrnMINL.PreYearIssue +Trnminl.Preyearreturn + TrnMINL.IssRqty " & _
                           " AS Stock, TrnMIN.MINDt, TrnMIN.Series, TrnMIN.CdMINNo, TrnMINL.NewUrate, " & _
                           "MstItm.CdItem, TrnMINL.CdPONo,0 as Inspectionentno, TrnMINL.IssRQty, TrnMIN.EntNo," & _
                           " TrnMINL.Issueunitqty, TrnMINL.POEntNo, TrnMINL.RecdQty, TrnMINL.NewRate, " & _
                           "TrnMINL.Purchissueqty, Trnminl.autono" & _
                           " FROM TrnMINL INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo INNER JOIN " & _
                           "MstItm ON TrnMINL.CdItem = MstItm.CdItem WHERE TrnMINL.IsEditDel = 'C' AND TrnMIN.Branchno = @branchno AND " & _
                               "TrnMINL.Data = 'FGM'  AND TransNm = 'Complete' AND dbo.MstItm.ItemNo = @itemno " & _
                           "and TrnMINL.AppUnitqty - TrnMINL.Issueunitqty - TrnMINL.PreYearIssue +Trnminl.Preyearreturn + TrnMINL.IssRqty > 0 ORDER BY Trnminl.AutoNo "
                        ' The SQL text is built first and the connection reopened before the
                        ' command is made. The command only touches the connection at
                        ' ExecuteReader.
                        cn.Close()
                        cn.Open()
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@branchno", If(branchno, ""))
                        cmd.Parameters.AddWithValue("@itemno", gridtxtitemcode.TextBox1.Text)
                        dr = cmd.ExecuteReader
                        Do While dr.Read = True
                            MSF2.TextMatrix(MSF2.Row, 0) = lotSerial.ToString
                            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                                MSF2.TextMatrix(MSF2.Row, 2) = dr.GetDouble(0)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 2) = 0
                            End If

                            If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                                MSF2.TextMatrix(MSF2.Row, 10) = VB6.Format(dr.GetDateTime(1).Date, "dd/mm/yyyy")
                            Else
                                MSF2.TextMatrix(MSF2.Row, 10) = ""
                            End If

                            If Not Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                                series = dr.GetString(2)
                            Else
                                series = ""
                            End If
                            If Not Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                                minNo = dr.GetInt64(3)
                            Else
                                minNo = ""
                            End If

                            If Not Convert.ToString(dr.GetValue(4)) = " " And Not dr.IsDBNull(4) Then
                                MSF2.TextMatrix(MSF2.Row, 8) = Format$(dr.GetDouble(4), "0.00")
                            Else
                                MSF2.TextMatrix(MSF2.Row, 8) = 0
                            End If


                            MSF2.TextMatrix(MSF2.Row, 12) = series & Space(1) & minNo

                            If Not Convert.ToString(dr.GetValue(5)) = " " And Not dr.IsDBNull(5) Then
                                MSF2.TextMatrix(MSF2.Row, 15) = dr.GetInt64(5)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 15) = ""
                            End If

                            If Not Convert.ToString(dr.GetValue(6)) = " " And Not dr.IsDBNull(6) Then
                                MSF2.TextMatrix(MSF2.Row, 17) = dr.GetString(6)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 17) = ""
                            End If

                            If Not Convert.ToString(dr.GetValue(7)) = " " And Not dr.IsDBNull(7) Then
                                ' The literal 0 comes back as int, so GetInt32 is used. GetInt64
                                ' on an int column throws InvalidCastException.
                                MSF2.TextMatrix(MSF2.Row, 18) = dr.GetInt32(7)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 18) = ""
                            End If

                            If Not Convert.ToString(dr.GetValue(8)) = " " And Not dr.IsDBNull(8) Then
                                MSF2.TextMatrix(MSF2.Row, 19) = dr.GetDouble(8)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 19) = ""
                            End If

                            If Not Convert.ToString(dr.GetValue(9)) = " " And Not dr.IsDBNull(9) Then
                                ' Column 20 takes TrnMIN.EntNo here, and column 21 below takes the
                                ' PO entry number, as for inspected lots.
                                MSF2.TextMatrix(MSF2.Row, 20) = dr.GetInt64(9)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 20) = ""
                            End If

                            If Not Convert.ToString(dr.GetValue(10)) = " " And Not dr.IsDBNull(10) Then
                                MSF2.TextMatrix(MSF2.Row, 4) = dr.GetDouble(10)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 4) = ""
                            End If
                            If Not Convert.ToString(dr.GetValue(11)) = " " And Not dr.IsDBNull(11) Then
                                MSF2.TextMatrix(MSF2.Row, 21) = dr.GetInt64(11)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 21) = 0
                            End If


                            If Not Convert.ToString(dr.GetValue(12)) = " " And Not dr.IsDBNull(12) Then
                                MSF2.TextMatrix(MSF2.Row, 22) = dr.GetDouble(12)
                                MSF2.TextMatrix(MSF2.Row, 25) = dr.GetDouble(12)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 22) = 0
                            End If
                            recdTotal = recdTotal + Val(MSF2.TextMatrix(MSF2.Row, 22))
                            ' recdTotal is zeroed before the opening-lot query and only added to here.
                            ' POQTY5 therefore ends as the sum of received quantities of the
                            ' finished-goods lots when any exist. Otherwise it keeps the value set
                            ' by the inspected-lot loop.
                            POQTY5 = recdTotal

                            If Not Convert.ToString(dr.GetValue(13)) = " " And Not dr.IsDBNull(13) Then
                                MSF2.TextMatrix(MSF2.Row, 23) = dr.GetDouble(13)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 23) = 0
                            End If

                            If Not Convert.ToString(dr.GetValue(14)) = " " And Not dr.IsDBNull(14) Then
                                MSF2.TextMatrix(MSF2.Row, 24) = dr.GetDouble(14)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 24) = 0
                            End If
                            If Not Convert.ToString(dr.GetValue(15)) = " " And Not dr.IsDBNull(15) Then
                                MSF2.TextMatrix(MSF2.Row, 11) = dr.Item(15)
                            Else
                                MSF2.TextMatrix(MSF2.Row, 11) = 0
                            End If
                            MSF2.Rows = MSF2.Rows + 1
                            MSF2.Row = MSF2.Row + 1
                            lotSerial = lotSerial + 1

                        Loop
                        cn.Close()

                    End If

                    rt1 = Val(MSF1.TextMatrix(MSF1.Row, 9))
                    ' The item's stock in MSF1 becomes the sum of MSF2 column 2 over rows 1 to
                    ' Rows - 2, leaving out the trailing blank row. Lots of 40, 25.5 and 10 give
                    ' 75.5. This holds whether the lots came from MSF3 or from the queries.
                    tot = 0
                    For i = 1 To MSF2.Rows - 2
                        ' getting the textmatrix
                        tot = tot + Val(MSF2.TextMatrix(i, 2))
                    Next

                    MSF1.TextMatrix(MSF1.Row, 9) = tot
                ElseIf lblmode.Text = "EDIT MODE" Then
                    ' Edit mode runs no lot query and leaves MSF1 column 9 as it was. Only MSF3's
                    ' held lots are shown.
                    MSF2.Rows = 1
                    MSF2.Rows = 2
                    lotRow = 1
                    For j = 1 To MSF3.Rows - 2
                        If MSF1.TextMatrix(MSF1.Row, 16) = MSF3.TextMatrix(j, 2) Then
                            ' Val turns blank or non-numeric cells into 0 here, unlike the direct
                            ' assignments in insert mode.
                            stockQty = Val(MSF3.TextMatrix(j, 4))
                            issuedQty = Val(MSF3.TextMatrix(j, 6))
                            issueQty = Val(MSF3.TextMatrix(j, 8))
                            rate = Val(MSF3.TextMatrix(j, 10))
                            docDate = MSF3.TextMatrix(j, 12)

                            docNo = MSF3.TextMatrix(j, 14)
                            itemCode = MSF3.TextMatrix(j, 2)
                            poNo = MSF3.TextMatrix(j, 18)
                            entNo = MSF3.TextMatrix(j, 17)

                            returnQty = Val(MSF3.TextMatrix(j, 19))
                            poEntNo = MSF3.TextMatrix(j, 20)

                            recdQty = Val(MSF3.TextMatrix(j, 21))
                            newRate = Val(MSF3.TextMatrix(j, 22))

                            purchIssueQty = Val(MSF3.TextMatrix(j, 23))

                            ' As in insert mode, rowOffset works out to 0, so the n-th matching lot
                            ' lands on row n.
                            If j = 1 Then
                                rowOffset = MSF2.Rows - 2
                            End If
                            MSF2.TextMatrix(lotRow + rowOffset, 2) = stockQty.ToString
                            MSF2.TextMatrix(lotRow + rowOffset, 4) = issuedQty.ToString
                            MSF2.TextMatrix(lotRow + rowOffset, 6) = issueQty.ToString
                            MSF2.TextMatrix(lotRow + rowOffset, 7) = issueQty.ToString

                            ' Adds back this document's own issue to the lot's stock: stock 30
                            ' with issue 20 gives 50.
                            restoredStock = Val(MSF2.TextMatrix(lotRow + rowOffset, 2)) + Val(MSF2.TextMatrix(lotRow + rowOffset, 6))

                            MSF2.TextMatrix(lotRow + rowOffset, 2) = restoredStock.ToString
                            ' LET1 sums the restored stock over the lots. This method never resets
                            ' it.
                            LET1 = LET1 + restoredStock
                            ' Quantity issued by others: 35 issued in all, 20 of it by this
                            ' document, leaves 15.
                            priorIssued = Val(MSF2.TextMatrix(lotRow + rowOffset, 4)) - Val(MSF2.TextMatrix(lotRow + rowOffset, 6))
                            MSF2.TextMatrix(lotRow + rowOffset, 4) = priorIssued.ToString


                            MSF2.TextMatrix(lotRow + rowOffset, 8) = rate.ToString
                            MSF2.TextMatrix(lotRow + rowOffset, 10) = docDate.ToString

                            MSF2.TextMatrix(lotRow + rowOffset, 12) = docNo.ToString
                            ' Balance is restored stock minus others' issues: 50 - 15 = 35.
                            balanceQty = Val(MSF2.TextMatrix(lotRow + rowOffset, 2)) - Val(MSF2.TextMatrix(lotRow + rowOffset, 4))
                            MSF2.TextMatrix(lotRow + rowOffset, 14) = balanceQty.ToString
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
                    Next
                End If
                gm = Val(MSF1.TextMatrix(MSF1.Row, 9))

                ' Places the editor again, now that the lots are loaded, using the same FIFO rule
                ' as before.
                If cmblifofifo.Text = "FIFO" Then
                    MSF1.Row = MSF1.Row
                    MSF1.Col = 11
                    SetTextBox2()

                Else
                    MSF2.Row = 1
                    MSF2.Col = 6
                    SetTextBox1()

                End If


                ' The internal item code is looked up again from column 2. CInt throws
                ' OverflowException for values above Int32.MaxValue. If no item matches, cdItem stays
                ' 0 and Stock_Calculation still runs with 0.
                cmd = New SqlClient.SqlCommand("SELECT dbo.MstItm.cditem from Mstitm where itemno=@itemno", cn)
                cmd.Parameters.AddWithValue("@itemno", MSF1.TextMatrix(MSF1.Row, 2).ToString)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                If dr.Read Then
                    cdItem = CInt(dr(0).ToString())
                End If

                ' Runs for both modes. The comparison below reads Final_Stock after this call
                ' returns.
                Stock_Calculation(cdItem)
                ' Both sides go through Val and are rounded to two decimals first. A Final_Stock
                ' of 75.499 formats to "75.50" and matches a grid total of 75.5.
                If Val(VB6.Format(Val(MSF1.TextMatrix(MSF1.Row, 9)), "0.00").ToString) = Val(VB6.Format(Final_Stock, "0.00").ToString) Then

                Else
                    ' On a mismatch the user may regenerate the item's FIFO data. Either way the
                    ' row is cleared and sent back to column 2, so the item has to be entered
                    ' again.
                    If MsgBox("Stock Not Matching .. Want To Generate Stock For This Item..", MsgBoxStyle.YesNo + MsgBoxStyle.Critical) = vbYes Then
                        GenerateItemFifo(cdItem)
                    End If

                    ' Columns 2, 4, 6, 7 and 9 are cleared. Column 0's serial and column 16's
                    ' internal code stay, and MSF2 keeps the loaded lots.
                    MSF1.TextMatrix(MSF1.Row, 2) = ""
                    MSF1.TextMatrix(MSF1.Row, 4) = ""
                    MSF1.TextMatrix(MSF1.Row, 9) = ""
                    MSF1.TextMatrix(MSF1.Row, 6) = ""

                    MSF1.TextMatrix(MSF1.Row, 7) = ""
                    MSF1.Row = MSF1.Row
                    MSF1.Col = 2
                    SetGridTextBox1()
                    Exit Sub

                End If
            End If
        End If


    End Sub
End Class
End Namespace
