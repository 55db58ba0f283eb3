' Validates the end date and the expected completion date of a manufacturing equipment entry, and
' refuses an end date while packing-list or direct-issue items are short. It also recalculates
' grid amounts, deletes consumable rows and sets a default date range. The end-date Enter handler
' drives the flow: it formats both dates, refreshes issue details, then calls
' checkpackinglistinward and checkDirectItemIssue. Those two report a shortage through the shared
' fields f and fg rather than a return value. The form-level sql, cn, cn1, cmd and dr are reused
' by every query here, and the methods that read through cn close and reopen it before running
' their reader.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_ManufacturingEquipmentEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Character 13 is Enter. A masked date box left empty reads as "/  /" once trimmed, so that
    ''' text is treated as a blank date throughout this handler.
    ''' </summary>
    Private Sub mtbmeenddate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbmeenddate.KeyPress
        If Asc(e.KeyChar) = 13 Then

            Dim endt, StDt, vdocno, ds As String
            Dim maccode As Integer
            Dim endate, vdate As DateTime

            ' checkpackinglistinward splits this value on "-" and uses only the first two pieces
            ' as series and document number.
            vdocno = gridtxtseries.TextBox1.Text & "-" & txtdocno.Text

            If Not mtbmestartdate.Text.Trim = "/  /" Then
                ' The three-letter month format lets Convert.ToDateTime read the string without
                ' depending on day/month order.
                StDt = VB6.Format(mtbmestartdate.Text, "dd/mmm/yyyy")
            Else
                StDt = ""
            End If

            If Not mtbmeenddate.Text.Trim = "/  /" Then
                endt = VB6.Format(mtbmeenddate.Text, "dd/mmm/yyyy")
            Else
                endt = ""
            End If

            ' With no end date, the remaining-days label and the expected completion box are made
            ' available. Once an end date is typed, both are switched off and focus jumps to the
            ' ItemList tab.
            If mtbmeenddate.Text.Trim = "/  /" Then
                lblremaingtime.Visible = True
                mtbexpcompdate.Enabled = True
            Else
                lblremaingtime.Visible = False
                mtbexpcompdate.Enabled = False
            End If
            If mtbexpcompdate.Enabled = False Then
                tc1.SelectTab("ItemList")
                tc1.TabPages("ItemList").Focus()
                tc1.TabPages("ItemList").Select()
            Else

            End If

            ' These refreshes run before any validation below, so they still happen when a later
            ' check exits the handler.
            fillIssueDetail()
            If lblmode.Text = "INSERT MODE" Then
                fillpackinglistitem()
            End If

            ' The machine code selects which master 'DI' rows define the required direct items in
            ' checkDirectItemIssue.
            maccode = GetMachineCode(Gridtxtequipmentname.TextBox1.Text)

            If Not endt = "" Then
                ' The comparison is skipped while the start date is blank, because
                ' Convert.ToDateTime cannot parse an empty string.
                If Not StDt = "" AndAlso Convert.ToDateTime(endt) < Convert.ToDateTime(StDt) Then
                    MsgBox("Please Enter End Date is Greter Then Start Date", , MsgTitle)
                    mtbmeenddate.Focus()
                    Exit Sub
                End If
                ' Each check has already shown its message and cleared the end date when it sets
                ' its flag, so this handler only needs to stop.
                checkpackinglistinward(vdocno)
                If f = 1 Then Exit Sub
                checkDirectItemIssue(maccode, vdocno)
                If fg = 1 Then Exit Sub
            End If

            If Not endt = "" Then

                ' E_dt holds the end date as it stood when btnblankenddate was last clicked. When
                ' that was blank, a new end date must equal the server date, unless ADminlog is
                ' set.
                If E_dt.Trim = "/  /" Then 'End date blank
                    endate = Convert.ToDateTime(endt)
                    vdate = Convert.ToDateTime(VB6.Format(ServerDateTime, "dd/mmm/yyyy")) 'system current date
                    ' Comparing the Boolean result with True is the same as endate = vdate. Both
                    ' sides carry no time part because they come from day-level formatted strings.
                    If endate = vdate = True Or ADminlog Then

                    Else
                        MsgBox("Please Enter Current Date As End Date", , MsgTitle)
                        mtbmeenddate.Focus()
                        Exit Sub
                    End If
                End If

            End If

            ' Reached only when every check passed or no end date was given.
            tc1.SelectTab("ItemList")
            tc1.TabPages("ItemList").Focus()
            tc1.TabPages("ItemList").Select()
            txtremark.Focus()

        End If
    End Sub

    Private Sub mtbexpcompdate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbexpcompdate.KeyPress

        If Asc(e.KeyChar) = Keys.Enter Then

            If IsDate(mtbexpcompdate.Text) Then

                ' When the start date is not a valid date, DateTime.MinValue is used, so the check
                ' below can never reject the expected date.
                Dim vdate As DateTime = If(IsDate(mtbmestartdate.Text), CDate(VB6.Format(mtbmestartdate.Text, "dd/mmm/yyyy")), DateTime.MinValue)
                Dim exdate, esysdate As String
                exdate = VB6.Format(mtbexpcompdate.Text, "dd/MMM/yyyy")
                esysdate = VB6.Format(ServerDateTime, "dd/MMM/yyyy")


                If CDate(exdate) < vdate Then
                    MsgBox("Please Enter Exp. Comp. Date is Greter Then Start Date", , MsgTitle)
                    mtbexpcompdate.Focus()
                    Exit Sub
                End If

                If Not exdate = "/  /" Then

                    ' DateDiff counts whole days from the server date to the expected date, so a
                    ' date three days ahead shows "Remain Day : 3" and a past date gives a
                    ' negative count.
                    Dim diff As String = DateDiff("d", esysdate, exdate)
                    lblremaingtime.Text = "Remain Day : " & diff

                End If

            End If

            ' Either branch ends on the remark box. The tab is switched first only when the
            ' scrapper box is hidden.
            If txtscrapper.Visible Then
                txtremark.Focus()
            Else
                tc1.SelectTab("ItemList")
                tc1.TabPages("ItemList").Focus()
                tc1.TabPages("ItemList").Select()
                txtremark.Focus()
            End If

        End If

    End Sub


    ''' <summary>
    ''' Sums inward quantity per packing-list part of the committed ('C') entry, and sets f to 1 at
    ''' the first part whose inward total is below its required quantity. For example, UQty 10 with
    ''' InwQty 7 flags a shortage. The CASE turns parts with no inward rows into 0, so they are
    ''' flagged too.
    ''' </summary>
    Private Sub checkpackinglistinward(ByVal macno As String)
        ' Input without a dash leaves only one piece, and reading arymac(1) then raises an index
        ' error.
        Dim arymac() As String = macno.Split("-")

        sql = "SELECT TrnEQPL.PartNo, MstItm.ItemNmE, MstItm_1.ItemNmE AS Expr1, TrnEQPL.UQty, " & _
                 "CASE WHEN SUM(TrnFGIInwardL.InwQty) IS NOT NULL " & _
                 " THEN SUM(TrnFGIInwardL.InwQty) ELSE 0 END AS InwQty" & _
                 " FROM TrnEQP INNER JOIN" & _
                 " TrnEQPL INNER JOIN" & _
                 " MstItm ON TrnEQPL.ItemCode = MstItm.CdItem ON TrnEQP.EntNo = TrnEQPL.EntNo LEFT OUTER JOIN" & _
                 " MstItm MstItm_1 INNER JOIN" & _
                 " TrnFGIInwardL ON MstItm_1.CdItem = TrnFGIInwardL.CdItem ON" & _
                 " TrnEQPL.ItemCode = TrnFGIInwardL.CdItem" & _
                 " WHERE TrnEQPL.Data = 'PAK' AND TrnEQP.IsEditDel = 'C'" & _
                 " AND TrnEQP.Series = @Series AND TrnEQP.DocNo = @DocNo" & _
                 " GROUP BY TrnEQPL.PartNo, MstItm.ItemNmE, MstItm_1.ItemNmE, TrnEQPL.UQty"

        ' Closing first clears any reader left open on the shared connection by an earlier call.
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Series", arymac(0))
        cmd.Parameters.AddWithValue("@DocNo", arymac(1))
        dr = cmd.ExecuteReader
        f = 0
        Do While dr.Read
            If dr.GetDouble(4) < dr.GetDouble(3) Then
                f = 1
                Exit Do
            End If
        Loop
        If f = 1 Then
            MsgBox("Check Packing List Item is not Enough Inward Or Issue as Per Required Qty", MsgBoxStyle.Information, MsgTitle)
            mtbmeenddate.Text = ""
            mtbmeenddate.Focus()
        Else
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds a scratch table in TempDB from two kinds of rows. 'DI' rows hold the master
    ''' direct-item quantity times the entered quantity. 'ISS' rows hold committed issues for this
    ''' machine number and branch. The rows are then grouped by GroupId. Issue rows store their item
    ''' code as GroupId, so they meet required rows for the same item. Example: master qty 2 with
    ''' txtqty 5 requires 10; issues of 4 and 6 pass, but a total of 9 sets fg to 1.
    ''' </summary>
    Private Sub checkDirectItemIssue(ByVal maccode As Integer, ByVal macno As String)

        ' The scratch table is shared, so it is emptied on every call before being refilled.
        sql = "Delete from TempDB.dbo.ME_DirectItemList" : cn1.Execute(sql)
        sql = "insert into TempDB.dbo.ME_DirectItemList(GroupId,GroupNmE,Unit,Req_Qty,Data)" & _
              " SELECT MstItm.CdItem AS GroupId, MstItm.ItemNmE AS GroupNmE, MstEQPL.Unit," & _
              " MstEQPL.Qty * " & Str(Val(txtqty.Text)) & " AS ReqQty, 'DI' AS Data" & _
              " FROM MstEQPL INNER JOIN MstItm ON MstEQPL.ItemCode = MstItm.CdItem" & _
              " WHERE MstEQPL.Data = 'DI' AND MstEQPL.CdItem = '" & maccode.ToString & "'" & _
              " ORDER BY MstEQPL.AutoNo"
        cn1.Execute(sql)

        sql = " insert into TempDB.dbo.ME_DirectItemList(ItemNo,ItemNmE,GroupId,GroupNmE,Unit,Iss_Qty,Data)" & _
              " SELECT MstItm.CdItem, MstItm.ItemNmE, MstItm.CDItem, MstItm.ItemNmE, MstGen.NAME AS Unit, TrnIssueL.IssueQty," & _
              " 'ISS' As Data" & _
              " FROM TrnIssue INNER JOIN TrnIssueL ON TrnIssue.EntNo = TrnIssueL.EntNo" & _
              " INNER JOIN MstItm ON TrnIssueL.CdItem = MstItm.CdItem" & _
              " INNER JOIN MstGen ON MstItm.PurchaseUnit = MstGen.MstID" & _
              " WHERE TrnIssue.MachineId = '" & macno.ToString.Replace("'", "''") & "' AND TrnIssue.IsEditDel = 'C' AND TrnIssue.Branchno = '" & branchno.ToString.Replace("'", "''") & "'" & _
              " AND MstGen.MstName = 'UNIT'"
        sql = sql + " ORDER BY TrnIssueL.AutoNo"
        cn1.Execute(sql)

        ' Each row type fills only one of the two quantities. Zeroing the nulls keeps SUM(Req_Qty)
        ' - SUM(Iss_Qty) from becoming NULL for a group that has no issue rows.
        sql = "update TempDB.dbo.ME_DirectItemList set req_Qty=0 where req_qty is Null" : cn1.Execute(sql)
        sql = "update TempDB.dbo.ME_DirectItemList set Iss_Qty=0 where Iss_qty is Null" : cn1.Execute(sql)

        sql = "update TempDB.dbo.ME_DirectItemList set Diff_Qty=0 " : cn1.Execute(sql)


        ' HAVING keeps only items that are actually required, so issued items absent from the
        ' master list are ignored.
        sql = "SELECT GroupId, GroupNmE, Unit, SUM(Req_Qty) AS ReqQty, SUM(Iss_Qty) AS IssQty," & _
              " SUM(Req_Qty) - SUM(Iss_Qty) AS difQty" & _
              " FROM TempDB.dbo.ME_DirectItemList" & _
              " GROUP BY GroupId, GroupNmE, Unit" & _
              " HAVING SUM(Req_Qty) > 0"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        fg = 0
        Do While dr.Read
            If Not Convert.ToString(dr.GetValue(3)) = " " And dr.IsDBNull(3) = False Then
                ' An item passes when issued is at least required. The first failing group stops
                ' the scan and clears the end date.
                If dr.GetDouble(3) <= dr.GetDouble(4) Then
                Else
                    fg = 1
                    MsgBox("Check Direct List Item is not Enough Issue Qty as Per Required Qty", MsgBoxStyle.Information, MsgTitle)
                    mtbmeenddate.Text = ""
                    mtbmeenddate.Focus()
                    Exit Sub
                End If

            End If
        Loop

    End Sub

    ''' <summary>
    ''' Repeats the remaining-days calculation on every edit, without the start-date check, so the
    ''' label follows the text as it is typed.
    ''' </summary>
    Private Sub mtbexpcompdate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mtbexpcompdate.TextChanged
        If IsDate(mtbexpcompdate.Text) Then
            Dim esysdate, exdate As String
            exdate = VB6.Format(mtbexpcompdate.Text, "dd/MMM/yyyy")
            esysdate = VB6.Format(ServerDateTime, "dd/MMM/yyyy")
            If Not exdate = "/  /" Then
                Dim diff As String = DateDiff("d", esysdate, exdate)
                lblremaingtime.Text = "Remain Day : " & diff
            End If
        End If
    End Sub

    ''' <summary>
    ''' In MSF2, column 6 is quantity, 8 is rate and 10 is amount, as fillgrid3 lays them out.
    ''' Editing quantity recomputes the amount only when a nonzero rate exists. Editing rate
    ''' multiplies by the row's quantity; for example, quantity 4 with rate 12.5 gives 50. The total
    ''' label is then re-summed over all data rows.
    ''' </summary>
    Private Sub txtset_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset.TextChanged
        Dim amt As Double
        If MSF2.Col = 6 Then
            If Not MSF2.get_TextMatrix(MSF2.Row, 8) = "" And Not Val(MSF2.get_TextMatrix(MSF2.Row, 8)) = 0 Then
                amt = Val(MSF2.get_TextMatrix(MSF2.Row, 8)) * Val(txtset.Text)
                MSF2.set_TextMatrix(MSF2.Row, 10, amt.ToString)
            End If
        End If
        If MSF2.Col = 8 Then
            amt = Val(MSF2.get_TextMatrix(MSF2.Row, 6)) * Val(txtset.Text)
            MSF2.set_TextMatrix(MSF2.Row, 10, amt.ToString)
        End If
        Dim gtot As Double = 0
        For i As Integer = 1 To MSF2.Rows - 1
            gtot = gtot + Val(MSF2.get_TextMatrix(i, 10))
        Next
        lbltotAmt.Text = gtot
    End Sub

    ''' <summary>
    ''' Both states hide the three cell editors. Checking the box only prompts the user to pick a
    ''' row.
    ''' </summary>
    Private Sub chkdeleterow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkdeleterow.Click
        If chkdeleterow.Checked Then
            Atxtset.Visible = False
            AtxtsetPNo.Visible = False
            txtset.Visible = False
            MsgBox("First Select The Row !!", , MsgTitle)
        Else
            Atxtset.Visible = False
            AtxtsetPNo.Visible = False
            txtset.Visible = False
        End If

    End Sub

    Private Sub chkdeleterow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkdeleterow.KeyPress
        If Asc(e.KeyChar) = 13 Then
            tc1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A key is either Down or Delete, so the index passed on Delete is always RowSel.
    ''' </summary>
    Private Sub MSF2_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles MSF2.PreviewKeyDown
        Dim ind As Integer = MSF2.RowSel
        If e.KeyValue = Keys.Down Then
           If Not MSF2.Rows - 1 = MSF2.RowSel Then
                If MSF2.RowSel = 0 Then
                    ind = MSF2.RowSel + 1
                Else
                    ind = MSF2.RowSel + 1
                End If
            End If
        End If
        If e.KeyValue = Keys.Delete Then
            SelectRecordDelete((ind), "MSF2")
        End If

    End Sub
    Private Sub MSF2_KeyUpEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyUpEvent) Handles MSF2.KeyUpEvent
        If e.keyCode = Keys.Up Then
            If e.keyCode = Keys.Delete Then
                Call SelectRecordDelete((MSF2.RowSel), "MSF2")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Deletion applies only to MSF2 rows that show a part number in column 2, and only after a Yes
    ''' answer. The row is matched by the AutoNo kept in column 12 and limited to 'CON' rows.
    ''' </summary>
    Private Sub SelectRecordDelete(ByVal ind As Integer, ByVal gridnm As String)
        Dim msg As Integer
        If gridnm.ToString = "MSF2" Then
            If Not MSF2.get_TextMatrix(ind, 2) = "" Then
                If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                    sql = "delete from TrnEQPL where AutoNo=@AutoNo and Data='CON'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@AutoNo", MSF2.get_TextMatrix(ind, 12))
                    msg = cmd.ExecuteNonQuery

                    If msg > 0 Then
                        MsgBox("Record Is Successfully Deleted !!", , MsgTitle)
                        ' Reloading from the database keeps the grid and the total label
                        ' consistent with what remains. txtmeecode is converted to Integer here,
                        ' so non-numeric text raises an error.
                        fillgrid3(txtmeecode.Text)
                    Else
                    End If

                Else
                    Exit Sub
                End If
            Else

            End If
        Else


        End If

    End Sub

    ''' <summary>
    ''' Lays out each 'CON' line as serial in column 0, part in 2, name in 4, quantity in 6, rate in
    ''' 8, amount in 10 and AutoNo in 12. After each record a row is appended, so the grid always
    ''' ends with one empty row. The amounts are summed into the total label.
    ''' </summary>
    Private Sub fillgrid3(ByVal CdEqp As Integer)
        Dim sn, g As Integer
        Dim tt As Double = 0.0
        ' Shrinking to the header row and then growing to two discards the old data, leaving one
        ' blank row to fill.
        MSF2.Rows = 1
        MSF2.Rows = 2
        sql = "SELECT TrnEQPL.PartNo, MstItm.ItemNmE, TrnEQPL.UQty,TrnEQPL.Rate,TrnEQPL.Amount,TrnEQPL.AutoNo   FROM TrnEQPL INNER JOIN" & _
                        " MstItm ON TrnEQPL.ItemCode = MstItm.CdItem" & _
                        " WHERE TrnEQPL.Data = 'CON' AND TrnEQPL.EntNo = '" & CdEqp.ToString & "'"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        sn = 0
        Do While dr.Read
            sn = sn + 1
            MSF2.set_TextMatrix(MSF2.Row, 0, sn.ToString)
            If Not Convert.ToString(dr.GetValue(0)) = " " And dr.IsDBNull(0) = False Then
                Dim d1 As String = dr.GetString(0)
                MSF2.set_TextMatrix(MSF2.Row, 2, d1.ToString)
            End If
            If Not Convert.ToString(dr.GetValue(1)) = " " And dr.IsDBNull(1) = False Then
                Dim d1 As String = dr.GetString(1)
                MSF2.set_TextMatrix(MSF2.Row, 4, d1.ToString)
            End If

            If Not Convert.ToString(dr.GetValue(2)) = " " And dr.IsDBNull(2) = False Then
                Dim d1 As String = dr.GetDouble(2)
                MSF2.set_TextMatrix(MSF2.Row, 6, d1.ToString)
            End If

            If Not Convert.ToString(dr.GetValue(3)) = " " And dr.IsDBNull(3) = False Then
                Dim d1 As String = dr.GetDouble(3)
                MSF2.set_TextMatrix(MSF2.Row, 8, d1.ToString)
            End If

            If Not Convert.ToString(dr.GetValue(4)) = " " And dr.IsDBNull(4) = False Then
                Dim d1 As String = dr.GetDouble(4)
                tt = tt + CDbl(d1)
                lbltotAmt.Text = CStr(tt)
                MSF2.set_TextMatrix(MSF2.Row, 10, d1.ToString)
            End If

            If Not Convert.ToString(dr.GetValue(5)) = " " And dr.IsDBNull(5) = False Then
                Dim d1 As String = dr.GetInt32(5)
                MSF2.set_TextMatrix(MSF2.Row, 12, d1.ToString)
            End If

            ' The row is added before Row is advanced, so the new current row always exists.
            MSF2.Rows = MSF2.Rows + 1
            MSF2.Row = MSF2.Row + 1

        Loop
        lbltotAmt.Text = CStr(tt)
        cn.Close()

    End Sub


    ''' <summary>
    ''' accountye is split on spaces, and pieces 0 and 5 are read as the accounting year's start and
    ''' end. A server date inside that range gives a range from the first of sermon/seryear to
    ''' today. Otherwise the whole accounting year is used.
    ''' </summary>
    Public Sub SetFromToDate()
        Dim d, sysyr() As String
        d = VB6.Format(ServerDateTime, "dd/mm/yyyy")
        sysyr = accountye.Split(" ")
        Dim CB1 As Integer
        If CDate(d) < CDate(sysyr(0)) OrElse CDate(d) > CDate(sysyr(5)) Then
            CB1 = 0
        Else
            CB1 = 1
        End If
        If Not 0 = CB1 Then
            Me.dtpfrom.Text = "01/" & sermon & "/" & seryear
            Me.dtpto.Text = d
        Else
            Me.dtpfrom.Text = sysyr(0)
            Me.dtpto.Text = sysyr(5)
        End If
    End Sub

    ''' <summary>
    ''' Loading an existing entry by number hides the lookup grid and turns off save and delete.
    ''' </summary>
    Private Sub gridtxtentno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtentno.TKeyPress

        If Asc(e.KeyChar) = Keys.Enter Then
            builddata(gridtxtentno.TextBox1.Text)
            gridtxtentno.gridvis()
            btnsave1.Enabled = False
            btndelete1.Enabled = False

        End If

    End Sub

    Private Sub txtremark_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtremark.KeyPress

        If Asc(e.KeyChar) = Keys.Enter Then
            btnsave1.Focus()

        End If
    End Sub

    Private Sub btnblankenddate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnblankenddate.Click

        ' E_dt takes the box's current text. If the box is blank when this is clicked, the next
        ' end date entered must equal the server date, unless ADminlog is set.
        sql = "Update TrnEQP set EndDt = NULL where EntNo='" & txtmeecode.Text.Replace("'", "''") & "'" : cn1.Execute(sql)
        E_dt = (mtbmeenddate.Text)

    End Sub

    Private Sub Panel8_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        ' Panel drawing is handed entirely to GropboxRePaint.
        GropboxRePaint(Panel8)
    End Sub

    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged

        ' The chosen report type is saved to the INI file, and an empty choice is stored as "WIN".
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "MERpt_RPT_Type", "MERpt RPT Type", "WIN")
        Else
            INIWrite(sPath, "MERpt_RPT_Type", "MERpt RPT Type", ComboBox1.Text)
        End If

    End Sub

End Class
End Namespace
