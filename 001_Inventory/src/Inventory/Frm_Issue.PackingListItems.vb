' Checks quantities being issued against a machine's requirement and keeps the issue-related
' quantity columns in TrnMINL filled in. fillpackinglistitem splits a "series-docno" machine key
' and refills tempdb PakingListItem from that machine's packing lines. It then calls fillitemlt,
' which rebuilds tempdb ME_ItemList with required rows (RMI, Pak, DI) and already-issued rows
' (ISS), and compares each MSF1 grid row against required minus issued. All methods share the
' form-level sql, cmd, dr and cn objects, with cn1 used for statements that return nothing.
' fillitemlt reports failure through f = 1 and a disabled btnsave1, issu_date_check reports
' through datestate and lastdate, and Update_Min recomputes TrnMINL totals for the entry in
' txtcode.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_Issue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the machine's CdItem, read as a 64-bit value and narrowed with CInt, or 0 when no
    ''' item has that English name.
    ''' </summary>
    Private Function GetMachineCode(ByVal macnm As String) As Integer
        sql = "select Cditem from MstItm where ItemNmE = @macnm"
        ' Closing before opening means Open never meets an already open connection, and it also
        ' ends any reader an earlier method left on cn.
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@macnm", macnm.ToString)
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            GetMachineCode = CInt(dr.GetInt64(0))
        Else
            GetMachineCode = 0
        End If
        cn.Close()
    End Function

    ''' <summary>
    ''' macno must look like "series-docno", for example "A-15", giving b(0) = "A" and b(1) = "15".
    ''' b(1) is read without a check, so the text needs at least one hyphen.
    ''' </summary>
    Private Sub fillpackinglistitem(ByVal macno As String)
        Dim b() As String
        Dim k As Integer = 0
        Dim docno, entno As Integer
        b = macno.Split("-"c)
        ' The temp table is emptied before the lookup, so a machine key that matches nothing
        ' leaves it empty rather than holding the previous machine's lines.
        sql = "delete from tempdb.dbo.PakingListItem"
        cn1.Execute(sql)
        sql = "SELECT MstItm.ItemNmE, MstItm.CdItem,TrnEQP.entno FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem " & _
               "WHERE TrnEQP.Series = @series AND TrnEQP.DocNo = @docno"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@series", b(0))
        cmd.Parameters.AddWithValue("@docno", b(1))
        dr = cmd.ExecuteReader
        ' Only the first matching machine row is used; any further rows for the same series and
        ' document are ignored.
        If dr.Read = True Then
            ' Column 1 is MstItm.CdItem, so docno here holds the machine's item code, which
            ' fillitemlt receives as maccode.
            docno = dr.GetInt64(1)
            entno = dr.GetInt64(2)
            ' Copies only the 'PAK' lines of this machine entry, with the unit taken from the item
            ' master.
            sql = "Insert into tempdb.dbo.PakingListItem(PartNo,ItemNmE,Type,Unit,Qty,Amount,ANo1,ItemCode,Packing,Painting,YesORNo)" & _
                  "SELECT TrnEQPL.PartNo, MstItm.ItemNmE, TrnEQPL.Type, MstItm.Unit AS Unit, TrnEQPL.UQty, TrnEQPL.Amount, TrnEQPL.AutoNo, TrnEQPL.ItemCode, " & _
                  " TrnEQPL.Packing, TrnEQPL.Painting, TrnEQPL.YESORNO " & _
                  " FROM TrnEQPL INNER JOIN MstItm ON TrnEQPL.ItemCode = MstItm.CdItem " & _
                  "WHERE TrnEQPL.Data = 'PAK' AND TrnEQPL.EntNo = '" & entno.ToString & "'"
            cn1.Execute(sql)
            ' b(1) is text and is converted to the Integer docno parameter, so "15" arrives as 15.
            fillitemlt(docno, b(0), b(1))
        End If
    End Sub


    Sub fillitemlt(ByVal maccode As Integer, ByVal ser As String, ByVal docno As Integer)
        Dim MACDate, tDATE As String
        Dim req, req11 As Double
        Dim scrap, machqty As Double
        Dim itn As String
        ' f is reset here and set to 1 on every path that rejects a grid row, so callers can tell
        ' whether validation stopped.
        f = 0
        MACDate = ""
        tDATE = ""
        Dim k As Integer = 0
        ' itn rebuilds the machine key used as TrnIssue.MachineId. It always contains the hyphen,
        ' so the itn <> "" test further down holds for any input.
        itn = ser & "-" & docno.ToString
        sql = "SELECT TrnEQP.Qty, MstItm.ItemNmE,TrnEQP.Series,TrnEQP.DOCNo, TrnEQP.StartDt, TrnEQP.EndDt, TrnEQP.scrapper FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem " & _
            "WHERE Series = @ser AND DocNo = @docno"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ser", ser)
        cmd.Parameters.AddWithValue("@docno", docno.ToString)
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            machqty = dr.GetDouble(0)
            scrap = dr.GetValue(6)
            ' With a scrapper value of 5, req becomes 1.05.
            req = 1 + (scrap / 100)
            ' The start date becomes day/abbreviated-month/year text, and it later bounds the
            ' issued rows from below.
            MACDate = VB6.Format(dr.GetDateTime(4).Date, "dd/mmm/yyyy")
            ' The end date is kept only when the column is not null; otherwise tDATE stays empty
            ' and the issue window is open-ended.
            If Convert.ToString(dr.GetValue(5)) <> " " And dr.IsDBNull(5) = False Then
                tDATE = dr.GetDateTime(5).Date.ToString
            Else
                tDATE = ""
            End If
        Else

        End If
        cn.Close()
        ' ME_ItemList is rebuilt from scratch on every call, so totals never carry over from
        ' another machine.
        sql = "Delete from TempDB.dbo.ME_ItemList"
        cn1.Execute(sql)
        sql = "SELECT ItemNmE, Qty, YesORNo FROM tempdb.dbo.PakingListItem "
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        ' Each packing-list item either expands into its raw-material bill or is copied as a
        ' packed item itself, depending on YesORNo.
        While dr.Read
            req11 = dr.GetDouble(1)
            ' For "NO", each MstFGIL component is required at its own Qty times the packing
            ' quantity, so a component with Qty 2 on an item packed 3 times needs 6.
            If dr.GetString(2) = "NO" Then
                sql = "insert into TempDB.dbo.ME_ItemList(GroupId,GroupNmE,Unit,Req_Qty,Data,scrapper) " & _
                        "SELECT MstFGIL.CdItem, MstItm_1.ItemNmE, MstGen.Name As Unit, MstFGIL.Qty * " & req11.ToString & " ,'RMI' As Data, MstFGIL.Scrap " & _
                        "FROM MstFGIL INNER JOIN MstItm ON MstFGIL.FGICode = MstItm.CdItem INNER JOIN MstItm MstItm_1 ON MstFGIL.CdItem = MstItm_1.CdItem " & _
                        "INNER JOIN MstGen ON MstItm_1.PurchaseUnit = MstGen.MstID WHERE MstItm.ItemNmE = '" & Replace(dr.GetString(0), "'", "''") & "' AND MstGen.MstName = 'UNIT' ORDER BY MstFGIL.AutoNo"
                cn1.Execute(sql)
                ' Null scrap percentages become 0, so the RMI total below adds nothing for them
                ' instead of dropping the term.
                sql = "update TempDB.dbo.ME_ItemList set scrapper=0 where scrapper is null"
                cn1.Execute(sql)
            Else
                ' This branch also runs for values other than "NO", but its insert only copies
                ' rows whose YesORNo is 'YES'.
                sql = "insert into TempDB.dbo.ME_ItemList(GroupId,GroupNmE,Unit,Req_Qty,Data) SELECT ItemCode, ItemNmE, Unit, Qty, 'Pak' AS data " & _
                    "FROM tempdb.dbo.PakingListItem WHERE YesORNo = 'YES' AND ItemNmE = '" & Replace(dr.GetString(0), "'", "''") & "'"
                cn1.Execute(sql)

            End If
        End While

        ' DI rows are the machine's direct items from MstEQPL, each required at its Qty times the
        ' machine quantity read above.
        sql = "insert into TempDB.dbo.ME_ItemList(GroupId,GroupNmE,Unit,Req_Qty,Data) " & _
                      "SELECT MstItm.CdItem AS GroupId, MstItm.ItemNmE AS GroupNmE, MstEQPL.Unit, MstEQPL.Qty * " & machqty.ToString & "  AS ReqQty, 'DI' AS Data " & _
                      "FROM MstEQPL INNER JOIN MstItm ON MstEQPL.ItemCode = MstItm.CdItem " & _
                      "WHERE MstEQPL.Data = 'DI' AND MstEQPL.CdItem = '" & maccode.ToString & "' ORDER BY MstEQPL.AutoNo"
        cn1.Execute(sql)

        If itn <> "" Then
            ' ISS rows hold quantities already issued to this machine key in this branch, counting
            ' only entries whose IsEditDel is 'C' or 'P'.
            sql = " insert into TempDB.dbo.ME_ItemList(ItemNo,ItemNmE,GroupId,GroupNmE,Unit,Iss_Qty,Data) " & _
                  "SELECT MstItm.CdItem, MstItm.ItemNmE, MstItm.CDItem, MstItm.ItemNmE, MstGen.NAME AS Unit, " & _
                  "TrnIssueL.IssueQty, 'ISS' As Data FROM TrnIssue " & _
                  "INNER JOIN TrnIssueL ON TrnIssue.EntNo = TrnIssueL.EntNo INNER JOIN MstItm ON TrnIssueL.CdItem = MstItm.CdItem " & _
                  "INNER JOIN MstGen ON MstItm.PurchaseUnit = MstGen.MstID " & _
                  "WHERE TrnIssue.MachineId = '" & Replace(itn.ToString, "'", "''") & "' AND (TrnIssue.IsEditDel = 'C' Or TrnIssue.IsEditDel = 'P') AND TrnIssue.Branchno = '" & branchno.ToString & "'" & " AND MstGen.MstName = 'UNIT'"
            ' Without an end date only the lower bound applies; otherwise issues must fall between
            ' the start and end dates.
            If tDATE.ToString = "" Then
                sql = sql & " And TrnIssueL.IssueDt >= '" & VB6.Format(MACDate, "dd/mmm/yyyy") & "'"
            Else
                sql = sql & " And TrnIssueL.IssueDt >= '" & VB6.Format(MACDate, "dd/mmm/yyyy") & "'" & " And TrnIssueL.IssueDt <= '" & VB6.Format(tDATE, "dd/mmm/yyyy") & "'"
            End If

            sql = sql & " ORDER BY TrnIssueL.AutoNo"
            cn1.Execute(sql)

            ' Nulls are turned into 0 so the SUM differences below produce numbers: an item with
            ' only requirement rows would otherwise sum Iss_Qty to null.
            sql = "update TempDB.dbo.ME_ItemList set req_Qty=0 where req_qty is Null"
            cn1.Execute(sql)
            sql = "update TempDB.dbo.ME_ItemList set Iss_Qty=0 where Iss_qty is Null"
            cn1.Execute(sql)
            sql = "update TempDB.dbo.ME_ItemList set Diff_Qty=0 "
            cn1.Execute(sql)
        End If
        ' Saving is enabled first, and any row that fails below disables it again before leaving.
        btnsave1.Enabled = True
        ' Checks grid rows from 1 onward and stops quietly at the first row whose item-name column
        ' 4 is empty.
        For i As Integer = 1 To MSF1.Rows - 2
            If MSF1.TextMatrix(i, 4) = "" Then
                Exit Sub
            End If
            Dim data As String = ""
            ' ISS rows are excluded here, so an item that has only been issued and was never
            ' required finds no rows and is rejected below.
            sql = "SELECT Data FROM tempdb.dbo.ME_ItemList WHERE GroupNmE = @itemname AND Data <> 'ISS'"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@itemname", MSF1.TextMatrix(i, 4))
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                While dr.Read = True
                    data = dr.Item(0)
                    ' For direct items, Diff_Qty is required minus issued. With 10 required and 4
                    ' issued, an entered quantity of 6 in column 11 passes and 7 is rejected.
                    If data = "DI" Then
                        sql = "SELECT GroupId, GroupNmE, Unit, SUM(Req_Qty ) AS Req_Qty, SUM(Iss_Qty) AS Iss_Qty, (SUM(Req_Qty ) - SUM(Iss_Qty)) AS Diff_Qty FROM TempDB.dbo.ME_ItemList WHERE GroupNmE = @itemname " & _
                             " GROUP BY GroupId, GroupNmE, Unit"
                        cn.Close()
                        cn.Open()
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@itemname", MSF1.TextMatrix(i, 4))
                        dr = cmd.ExecuteReader
                        If dr.Read = True Then
                            ' A null required total skips every check, and the loop moves on
                            ' without rejecting the row.
                            If Convert.ToString(dr.GetValue(3)) <> " " And dr.IsDBNull(3) = False Then
                                If dr.GetDouble(3) > 0 Then
                                    ' A difference of zero or less means the full requirement has
                                    ' already been issued, so any further quantity is refused.
                                    If dr.GetDouble(5) > 0 Then
                                        If dr.GetDouble(5) >= Val(MSF1.TextMatrix(i, 11)) Then
                                        Else
                                            f = 1
                                            MsgBox("you can't issue more than Required Qty, Required Qty is " & (dr.GetDouble(5)).ToString & "", MsgBoxStyle.Information, MsgTitle)
                                            MSF1.Row = i
                                            MSF1.Col = 11
                                            SetTextBox2()
                                            btnsave1.Enabled = False
                                            Exit Sub
                                        End If
                                    Else
                                        f = 1
                                        MsgBox("This Item All Ready Issue, So you can't More Qty Issue This Item", MsgBoxStyle.Information, MsgTitle)
                                        btnsave1.Enabled = False
                                        Exit Sub
                                    End If

                                Else
                                    f = 1
                                    MsgBox("Required qty is Zero, So you can't issue this item", MsgBoxStyle.Information, MsgTitle)
                                    MSF1.Row = i
                                    MSF1.Col = 2
                                    SetGridTextBox1()
                                    btnsave1.Enabled = False
                                    Exit Sub
                                End If
                            End If
                        Else
                            f = 1
                            MsgBox(MSF1.TextMatrix(i, 4) & " is not issue because this item not required in Machine", MsgBoxStyle.Information, MsgTitle)
                            MSF1.Row = i
                            MSF1.Col = 4
                            SetGridTextBox2()
                            btnsave1.Enabled = False
                            Exit Sub
                        End If
                    End If
                End While
            Else
                f = 1
                MsgBox(MSF1.TextMatrix(i, 4) & " is not issue because this item not required in Machine", MsgBoxStyle.Information, MsgTitle)
                MSF1.Row = i
                MSF1.Col = 2
                SetGridTextBox1()
                btnsave1.Enabled = False
                Exit Sub
            End If
            cn.Close()
            ' data holds the last Data value read for the item, so the raw-material check runs
            ' only when that value was 'RMI'.
            If data = "RMI" Then
                ' The raw-material requirement includes its scrap allowance. Req_Qty 100 with
                ' scrapper 5 gives 100 + 100*5/100 = 105; with 20 issued, Diff_Qty is 85.
                sql = "SELECT GroupId, GroupNmE, Unit, (sum(isnull(req_qty*scrapper/100,0)) + (SUM((Req_Qty )))) AS Req_Qty, SUM(Iss_Qty) AS Iss_Qty, ((sum(isnull(req_qty*scrapper/100,0)) + (SUM((Req_Qty ))))) - SUM(Iss_Qty) AS Diff_Qty FROM TempDB.dbo.ME_ItemList WHERE GroupNmE = @itemname " & _
                      " GROUP BY GroupId, GroupNmE, Unit"
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@itemname", MSF1.TextMatrix(i, 4))
                dr = cmd.ExecuteReader
                If dr.Read = True Then
                    If Convert.ToString(dr.GetValue(3)) <> " " And dr.IsDBNull(3) = False Then
                        If dr.GetDouble(3) > 0 Then
                            If dr.GetDouble(5) > 0 Then
                                If dr.GetDouble(5) >= Val(MSF1.TextMatrix(i, 11)) Then
                                Else
                                    f = 1
                                    MsgBox("you can't issue more than Required Qty, Required Qty is " & (dr.GetDouble(5)).ToString & "", MsgBoxStyle.Information, MsgTitle)
                                    MSF1.Row = i
                                    MSF1.Col = 11
                                    SetTextBox2()
                                    btnsave1.Enabled = False
                                    Exit Sub
                                End If
                            Else
                                f = 1
                                MsgBox("This Item Is Already Issue, So you can't More Qty Issue This Item", MsgBoxStyle.Information, MsgTitle)
                                btnsave1.Enabled = False
                                Exit Sub
                            End If

                        Else
                            f = 1
                            MsgBox("Required qty is Zero, So you can't issue this item", MsgBoxStyle.Information, MsgTitle)
                            MSF1.Row = i
                            MSF1.Col = 2
                            SetGridTextBox1()
                            btnsave1.Enabled = False
                            Exit Sub
                        End If
                    End If
                Else
                    f = 1
                    MsgBox(MSF1.TextMatrix(i, 4) & " is not issue because this item not required in Machine", MsgBoxStyle.Information, MsgTitle)
                    MSF1.Row = i
                    MSF1.Col = 4
                    SetGridTextBox2()
                    btnsave1.Enabled = False
                    Exit Sub
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' When the 'check_date' property for the Issue form is 1, compares the branch's latest
    ''' completed issue date with the date typed in mktissuedt. datestate becomes negative, zero or
    ''' positive as that last date is earlier than, equal to or later than the typed one. A value of
    ''' 2 means there is nothing to compare. If the property row is missing, datestate keeps its
    ''' previous value.
    ''' </summary>
    Public Sub issu_date_check()
        cn.Close()
        cn.Open()
        Dim rYr As Integer
        cmd = New SqlClient.SqlCommand("SELECT ProValN FROM MstProperty WHERE (ProNm = 'check_date') AND (ProForm = 'Issue')", cn)
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            rYr = Convert.ToInt32(dr.GetValue(0))
            If rYr = 1 Then
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand("SELECT TOP 1 IssueDt FROM TrnIssue where IsEditDel='C' And Branchno='" & branchno.ToString & "' ORDER BY IssueDt desc", cn)
                dr = cmd.ExecuteReader
                If dr.Read = True Then
                    Dim ff_date As Date = dr.GetDateTime(0).Date()
                    ' Convert.ToDateTime throws if the masked text is not a valid date.
                    Dim date1 As Date = Convert.ToDateTime(mktissuedt.Text).Date()
                    lastdate = dr.GetDateTime(0).Date()
                    datestate = Date.Compare(ff_date, date1)
                    cn.Close()
                Else
                    datestate = 2
                End If
            Else
                datestate = 2
            End If
        End If
    End Sub

    ''' <summary>
    ''' In WinForms a double-click also raises Click first, so a double-click runs AllHide and then
    ''' AllShow.
    ''' </summary>
    Private Sub lblmode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblmode.Click
        AllHide()
    End Sub

    Private Sub lblmode_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblmode.DoubleClick
        AllShow()
    End Sub

    ''' <summary>
    ''' Shows the first cell of the current lookup row in LBLEFTINFO, leaving the label unchanged
    ''' when the row index falls outside the grid.
    ''' </summary>
    Private Sub gridtxtitemname_TGridCurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridtxtitemname.TGridCurrentCellChanged
        Dim row As Integer
        Dim data_row As Integer = gridtxtitemname.DataGridView1.RowCount
        LBLEFTINFO.Visible = True
        row = gridtxtitemname.DataGridView1.CurrentRow.Index
        If data_row > 0 And row >= 0 And row <= data_row Then
            If IsDBNull(gridtxtitemname.DataGridView1.Item(0, row).Value) = False Then
                LBLEFTINFO.Text = gridtxtitemname.DataGridView1.Item(0, row).Value
            Else
                LBLEFTINFO.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the save-and-print choice to the INI file under section "chkPurOrder", key "printchk".
    ''' Setting Checked to its current value does not raise this event again.
    ''' </summary>
    Private Sub chkSavePrint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSavePrint.CheckedChanged
        If chkSavePrint.Checked = True Then
            INIWrite(sPath, "chkPurOrder", "printchk", "True")
            chkSavePrint.Checked = True
        Else
            INIWrite(sPath, "chkPurOrder", "printchk", "False")
            chkSavePrint.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus on to the type combo.
    ''' </summary>
    Private Sub gridtxtIssueHead_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            cmbtype.Focus()
        End If
    End Sub

    Private Sub gridtxtitemname_TTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridtxtitemname.TTextChanged
        LBLEFTINFO.Text = gridtxtitemname.TextBox1.Text
    End Sub

    ''' <summary>
    ''' Only an admin may edit the issue date, and once the first grid row holds an item the date is
    ''' locked for everyone.
    ''' </summary>
    Private Sub MSF1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF1.Leave
        If ADminlog = False Then
            mktissuedt.Enabled = False
        Else
            mktissuedt.Enabled = True
        End If
        If MSF1.Rows > 1 Then
            If MSF1.TextMatrix(1, 4) <> "" Then
                mktissuedt.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repeats the MSF1_Leave rule on every cell change, so the date lock takes effect without
    ''' leaving the grid.
    ''' </summary>
    Private Sub MSF1_LeaveCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF1.LeaveCell
        If ADminlog = False Then
            mktissuedt.Enabled = False
        Else
            mktissuedt.Enabled = True
        End If
        If MSF1.Rows > 1 Then
            If MSF1.TextMatrix(1, 4) <> "" Then
                mktissuedt.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the type combo and prompts for it in the message label.
    ''' </summary>
    Private Sub CmbIssHd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbIssHd.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Please Select The Type"
            cmbtype.Focus()
        End If
    End Sub


    Private Sub griddepart_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles griddepart.Validated
    End Sub


    ''' <summary>
    ''' Hands every repaint to FormRePaint.
    ''' </summary>
    Private Sub Frm_Issue_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    ''' <summary>
    ''' Each time the form is shown, replaces nulls in the TrnMINL quantity columns with 0 across
    ''' the whole table. For 'OPN' rows it also copies approvedqty into AppUnitQty, so later
    ''' arithmetic on these columns does not meet nulls.
    ''' </summary>
    Private Sub Frm_Issue_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        cn1.Execute("Update TrnMINL set UnitQty=0 Where UnitQty Is Null")
        cn1.Execute("update TrnMINL set Issueunitqty = 0 where Issueunitqty IS NULL")
        cn1.Execute("update TrnMINL set AppUnitqty = 0 where AppUnitqty IS NULL")
        cn1.Execute("update TrnMINL set Purchissueqty = 0 where Purchissueqty IS NULL")
        cn1.Execute("update TrnMINL set PreYearIssue = 0 where PreYearIssue IS NULL")
        cn1.Execute("update TrnMINL set PreYearReturn = 0 where PreYearReturn IS NULL")
        cn1.Execute("update TrnMINL set IssRQty=0 where IssRQty is null")
        cn1.Execute("Update TrnMINL set AppUnitQty=approvedqty Where Data = 'OPN' ")
    End Sub

    ''' <summary>
    ''' For each distinct TrnMINL row referenced by this entry's sub-issue lines, recomputes totals
    ''' across every sub-issue line for that row, not only this entry's. Lines issuing 5 and 3 with
    ''' 1 returned set issueunitqty and purchissueqty to 8 and issrqty to 1. Because whole totals
    ''' are rewritten, repeated calls give the same result. Any exception is caught and discarded,
    ''' so rows already updated before a failure stay updated.
    ''' </summary>
    Private Sub Update_Min()
        Try
            sql = "select distinct atonominl from trnsubissuel where entno=@entno"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@entno", txtcode.Text)
            cn.Close()
            cn.Open()
            ds = New DataSet
            ' The adapter runs on the already open cn and loads the distinct references into
            ' ds.Tables(0).
            adp = New SqlDataAdapter(cmd)
            adp.Fill(ds)
            For i As Integer = 0 To (ds.Tables(0).Rows.Count) - 1
                Dim docnominl As Integer
                Dim qty_iss, qty_ret As Double
                ' The reference arrives as text and is converted to the Integer docnominl used in
                ' the queries below.
                docnominl = ds.Tables(0).Rows(i).Item(0).ToString
                qty_iss = 0
                qty_ret = 0
                ' isnull makes both sums 0 when no line matches, so the update below always writes
                ' numbers.
                sql = "select isnull(sum(issue),0) as iss, isnull(sum(issreturn),0) as ret from trnsubissuel where atonominl='" & docnominl.ToString & "'"
                cmd = New SqlClient.SqlCommand(sql, cn)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    qty_iss = dr.Item(0).ToString
                    qty_ret = dr.Item(1).ToString
                End If
                sql = "update trnminl set issrqty='" & qty_ret.ToString & "', issueunitqty='" & qty_iss.ToString & "', purchissueqty='" & qty_iss.ToString & "' where autono='" & docnominl.ToString & "'"
                cmd = New SqlClient.SqlCommand(sql, cn)
                cn.Close()
                cn.Open()
                Dim result As Integer = cmd.ExecuteNonQuery()
            Next i
        Catch ex As Exception
        End Try
    End Sub

End Class

End Namespace
