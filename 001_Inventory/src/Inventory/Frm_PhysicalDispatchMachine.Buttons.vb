' Drives the physical machine dispatch form's grid and buttons. FillMSF1 first has Update_Status
' recompute each dispatch line's YES/NO status from the total quantity dispatched so far. It then
' builds a scratch table in tempdb from pending dispatch lines, finished-goods inward and machine
' issues, and loads per-item totals into the MSF grid. A click or Enter in the grid toggles the
' status column or edits the quantity column. The save button checks the grid, the month-end lock,
' user rights and the equipment's dispatch permission before SaveData runs. Data-changing SQL goes
' through cn1, while readers use Cn, which is closed and reopened before each query.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_PhysicalDispatchMachine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the grid for the dispatch number in Gridtxtdispatchno. Update_Status must run
    ''' first, because the dispatch-line insert below skips lines already marked YES. The grid
    ''' therefore shows only items still short of their required quantity.
    ''' </summary>
    Private Sub FillMSF1()

        Call Update_Status()

        ' Dropping to one row clears every data row below the header, and raising it to two leaves
        ' one blank row for the first item.
        MSF.Rows = 1
        MSF.Rows = 2

        Dim tot As Double
        ' The scratch table is shared state in tempdb, so it is emptied first to keep rows from a
        ' previous dispatch number out of the totals.
        sql = "Delete from Tempdb.dbo.Dispatchdata"
        cn1.Execute(sql)

        ' Adds one row per pending dispatch line item, with Qty summed across all complete entries
        ' of this dispatch number. InwQty is left null on these rows.
        sql = "Insert into Tempdb.dbo.dispatchdata(CdItem, ItemNo,ItemNme,Unit,ReqQty,Qty,DispStatus,Weight) Select TrnPhysicalDispatchL.CdItem, MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, TrnPhysicalDispatchL.ReqQty, SUM(TrnPhysicalDispatchL.Qty) AS Qty, TrnPhysicalDispatchL.DispStatus, TrnPhysicalDispatchL.Weight  From TrnPhysicalDispatchL Inner Join TrnPhysicalDispatch On TrnPhysicalDispatchL.EntNo = TrnPhysicalDispatch.EntNo Inner Join MstItm On TrnPhysicalDispatchL.CdItem = MstItm.CdItem Where TrnPhysicalDispatch.DispatchNo = '" & Gridtxtdispatchno.TextBox1.Text.Replace("'", "''") & "' And TrnPhysicalDispatch.IsEditDel = 'C'  Group By TrnPhysicalDispatchL.CdItem, MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, TrnPhysicalDispatchL.ReqQty, TrnPhysicalDispatchL.DispStatus, TrnPhysicalDispatchL.Weight  Having TrnPhysicalDispatchL.DispStatus <> 'YES'"

        cn1.Execute(sql)
        ' Joining the scratch table itself limits inward figures to items already loaded from the
        ' dispatch. It also copies their DispStatus and Weight, so the final grouping merges
        ' inward rows with the dispatch rows of the same item. ReqQty and Qty stay null on these
        ' rows.
        sql = "insert into tempdb.dbo.dispatchdata(CdItem,ItemNo,ItemNme,Unit,DispStatus,InwQty,weight) " &
        " select Mstitm.cditem,Mstitm.ItemNo,MstItm.ItemNme,MstItm.Unit,Tempdb.dbo.Dispatchdata.dispstatus,sum(Trnfgiinwardl.InwQty) as InwQty,tempdb.dbo.dispatchdata.weight  from tempdb.dbo.dispatchdata, trnfgiinward, trnfgiinwardl, Mstitm " &
        " Where trnfgiinward.entno = trnfgiinwardl.entno " &
        " and TrnFgiinwardl.cditem=MstItm.Cditem " &
        " and TrnFgiInwardl.Cditem=Tempdb.dbo.DispatchData.Cditem " &
        " and TrnFgiInward.EqpNo= '" & Gridtxtdispatchno.TextBox1.Text.Replace("'", "''") & "' And TrnFgiInward.IsEditDel = 'C' " &
        " Group By Mstitm.cditem,Mstitm.ItemNo,MstItm.ItemNme,MstItm.Unit,tempdb.dbo.dispatchdata.dispstatus,tempdb.dbo.dispatchdata.weight "

        cn1.Execute(sql)

        ' The two inserts leave different columns null. Setting them to zero lets the sums and the
        ' InwQty arithmetic below produce numbers instead of null.
        sql = " Update TempDb.Dbo.Dispatchdata Set Reqqty=0 Where Reqqty is null"
        cn1.Execute(sql)
        sql = " Update TempDb.Dbo.Dispatchdata Set Recqty=0 Where Recqty is null"
        cn1.Execute(sql)
        sql = " Update TempDb.Dbo.Dispatchdata Set qty=0 Where qty is null"
        cn1.Execute(sql)
        sql = " Update TempDb.Dbo.Dispatchdata Set inwqty=0 Where inwqty is null"
        cn1.Execute(sql)
        sql = " Update TempDb.Dbo.Dispatchdata Set weight=0 Where weight is null"
        cn1.Execute(sql)

        ' InwQty must already be zero here, because adding to a null InwQty leaves it null. The
        ' CASE returns 0 when no matching issue rows exist, so items never issued keep their
        ' inward figure. Only the dispatch rows, whose InwQty is still zero, take the issue
        ' quantity, so it is counted once per item.
        sql = " Update tempdb.dbo.DispatchData Set Tempdb.dbo.DispatchData.InwQty = InwQty + (select abc = CASE WHEN  sum(TrnSubIssueL.PQty)IS NOT NULL THEN sum(TrnSubIssueL.PQty) Else 0 End from TrnSubIssueL, TrnIssue ,Mstitm where" & _
        " (TrnIssue.IsEditDel = 'C' OR TrnIssue.IsEditDel = 'P')  And MstItm.Data = 'ITM' and " & _
        " TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem AND TrnSubIssueL.CdItem = tempdb.dbo.DispatchData.CdItem And TrnIssue.IssueTyp='MACH' and TrnIssue.BranchNo='" & branchno.ToString & "' and TrnIssue.MachineId = '" & Gridtxtdispatchno.TextBox1.Text.Replace("'", "''") + "') Where tempdb.dbo.DispatchData.InwQty = 0"

        cn1.Execute(sql)

        ' Collapses each item's dispatch and inward rows into one row, with Qty renamed RecQty.
        ' The reader below depends on this column order, from 0 (cditem) to 8 (InwQty).
        sql = " select cditem,itemno,itemnme,unit,sum(reqqty) as ReqQty,sum(qty) As RecQty,Dispstatus,weight,sum(inwqty) As InwQty " & _
        " from tempdb.dbo.dispatchdata " & _
        " group by cditem,itemno,itemnme,unit,dispstatus,weight "

        ' Closing and reopening Cn discards any reader still open on it, since a SqlConnection
        ' allows only one open reader at a time unless multiple active result sets are enabled.
        Cn.Close()
        Cn.Open()

        Cmd = New SqlClient.SqlCommand(sql, Cn)
        dr = Cmd.ExecuteReader
        Do While dr.Read
            MSF.set_TextMatrix(MSF.Row, 0, CStr(MSF.Row)) 'Sr.
            ' Each cell is written only when the value is neither null nor a single space, so a
            ' skipped cell keeps its previous text. CdItem is read as Int64 and the quantities and
            ' weight as Double, so those columns must have matching SQL types or the typed getters
            ' throw.
            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                'item code
                MSF.set_TextMatrix(MSF.Row, 1, CStr(dr.GetInt64(0)))
            End If
            If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                'item no
                MSF.set_TextMatrix(MSF.Row, 3, dr.GetString(1))
            End If
            If Not Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                'item name
                MSF.set_TextMatrix(MSF.Row, 5, dr.GetString(2))
            End If
            If Not Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                'Unit
                MSF.set_TextMatrix(MSF.Row, 7, dr.GetString(3))
            End If
            If Not Convert.ToString(dr.GetValue(4)) = " " And Not dr.IsDBNull(4) Then
                MSF.set_TextMatrix(MSF.Row, 9, VB6.Format(dr.GetDouble(4), "0.00"))
            End If
            ' Inward quantity is written to column 10 before the received quantity is handled,
            ' because the balance below is computed from that cell's text.
            If Not Convert.ToString(dr.GetValue(8)) = " " And Not dr.IsDBNull(8) Then
                MSF.set_TextMatrix(MSF.Row, 10, VB6.Format(dr.GetDouble(8), "0.00"))
            End If
            If Not Convert.ToString(dr.GetValue(5)) = " " And Not dr.IsDBNull(5) Then
                ' The balance is inward minus received. For example, InwQty 10.00 and RecQty 4.00
                ' give 6.00 in column 11. Val of an empty column 10 counts as zero.
                tot = Val(MSF.get_TextMatrix(MSF.Row, 10)) - dr.GetDouble(5)
                MSF.set_TextMatrix(MSF.Row, 11, VB6.Format(tot, "0.00"))
                MSF.set_TextMatrix(MSF.Row, 14, VB6.Format(dr.GetDouble(5), "0.00"))
            End If

            If Not Convert.ToString(dr.GetValue(6)) = " " And Not dr.IsDBNull(6) Then
                MSF.set_TextMatrix(MSF.Row, 15, dr.GetString(6))
            End If
            If Not Convert.ToString(dr.GetValue(7)) = " " And Not dr.IsDBNull(7) Then
                MSF.set_TextMatrix(MSF.Row, 17, VB6.Format(dr.GetDouble(7), "0.00"))
            End If

            ' Pink marks an item whose status is NO. MSF.Col is moved to 15 so that CellBackColor
            ' applies to the status cell of the current row.
            If MSF.get_TextMatrix(MSF.Row, 15) = "NO" Then
                MSF.Col = 15
                MSF.CellBackColor = System.Drawing.Color.Pink
            End If
            ' Each item adds a row and moves to it, so after the loop the grid ends with one empty
            ' row.
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
        Loop
        Cn.Close()
    End Sub

    ''' <summary>
    ''' Recomputes DispStatus on every complete line of the current dispatch number. It compares
    ''' each line's required quantity with the quantity dispatched so far across all entries.
    ''' </summary>
    Private Sub Update_Status()
        ' CREATE VIEW fails if the view already exists, so it is dropped first. The view is
        ' rebuilt on each call because the dispatch number is written into its WHERE clause.
        sql = "if exists (SELECT name, xtype FROM sysobjects WHERE xtype = 'v' AND name = 'VIEW_physicalDispatch') drop view VIEW_physicalDispatch"
        cn1.Execute(sql)

        ' Sums Qty per dispatch number, equipment (the dispatch's CdDispatch item), item and
        ' ReqQty. Lines of the same item from several entries therefore count toward one total.
        sql = "create view VIEW_physicalDispatch as SELECT TOP 100 PERCENT TrnPhysicalDispatch.DispatchNo,MstItm_1.ItemNo AS EqpNo," & _
" MstItm_1.ItemNmE AS EqpNM,  MstItm.CdItem As ItemCode,MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, TrnPhysicalDispatchL.ReqQty AS ReqQty, SUM(TrnPhysicalDispatchL.Qty) AS Qty  FROM TrnPhysicalDispatch " & _
" INNER JOIN TrnPhysicalDispatchL ON TrnPhysicalDispatch.EntNo = TrnPhysicalDispatchL.EntNo " & _
" INNER JOIN MstItm ON TrnPhysicalDispatchL.CdItem = MstItm.CdItem " & _
" INNER JOIN MstItm MstItm_1 ON TrnPhysicalDispatch.CdDispatch = MstItm_1.CdItem " & _
" WHERE TRNPHYSICALDISPATCH.ISEDITDEL='C' and TrnPhysicalDispatch.Dispatchno= '" & Gridtxtdispatchno.TextBox1.Text.Replace("'", "''") & "' GROUP BY  TrnPhysicalDispatch.DispatchNo,MstItm_1.ItemNo, MstItm_1.ItemNmE, MstItm.Unit, " & _
" MstItm.CdItem,MstItm.ItemNo, MstItm.ItemNmE, TrnPhysicalDispatchL.ReqQty"
        cn1.Execute(sql)

        ' Lines whose summed quantity is still below the required quantity become NO, e.g. ReqQty
        ' 5 with 3 dispatched. The conditions on V in the WHERE clause drop lines that have no
        ' matching view row, so those lines keep their current status.
        sql = "UPDATE TrnPhysicalDispatchl Set TrnPhysicalDispatchl.DISPSTATUS = 'NO' FROM TrnPhysicalDispatch INNER JOIN TrnPhysicalDispatchL ON TrnPhysicalDispatch.EntNo = TrnPhysicalDispatchL.EntNo  " & _
            "INNER JOIN MstItm ON TrnPhysicalDispatchL.CdItem = MstItm.CdItem  INNER JOIN MstItm MstItm_1 ON TrnPhysicalDispatch.CdDispatch = MstItm_1.CdItem  " & _
               "LEFT OUTER JOIN vIEW_pHYSICALdISPATCH  V  ON  MstItm_1.ItemNo=V.EqpNo AND MstItm_1.ItemNmE=V.eQPnM and  MstItm.CdItem =  V.ItemCode  WHERE TRNPHYSICALDISPATCH.ISEDITDEL='C' AND V.REQQTY>V.QTY and trnphysicaldispatch.dispatchno=v.dispatchno and trnphysicaldispatch.dispatchno='" & Gridtxtdispatchno.TextBox1.Text.Replace("'", "''") & "'"

        cn1.Execute(sql)

        ' Lines whose summed quantity is at or above ReqQty become YES, e.g. ReqQty 5 with 5 or 6
        ' dispatched. Together the two updates set every line that matches the view.
        sql = "UPDATE TrnPhysicalDispatchl Set TrnPhysicalDispatchl.DISPSTATUS = 'YES' FROM TrnPhysicalDispatch INNER JOIN TrnPhysicalDispatchL ON TrnPhysicalDispatch.EntNo = TrnPhysicalDispatchL.EntNo  " & _
           "INNER JOIN MstItm ON TrnPhysicalDispatchL.CdItem = MstItm.CdItem  INNER JOIN MstItm MstItm_1 ON TrnPhysicalDispatch.CdDispatch = MstItm_1.CdItem  " & _
               "LEFT OUTER JOIN vIEW_pHYSICALdISPATCH  V  ON  MstItm_1.ItemNo=V.EqpNo AND MstItm_1.ItemNmE=V.eQPnM AND MstItm.CdItem =  V.ItemCode  WHERE TRNPHYSICALDISPATCH.ISEDITDEL='C' AND V.REQQTY<=V.QTY and trnphysicaldispatch.dispatchno=v.dispatchno and trnphysicaldispatch.dispatchno='" & Gridtxtdispatchno.TextBox1.Text.Replace("'", "''") & "'"

        cn1.Execute(sql)

    End Sub

    ''' <summary>
    ''' Column 15 holds the status: a click flips NO to YES (yellow) and YES back to NO (pink). Any
    ''' other text, such as that of an empty row, is left alone. Column 13 is the quantity cell,
    ''' which SetTextBox handles.
    ''' </summary>
    Private Sub MSF_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.ClickEvent
        If MSF.Col = 15 Then
            If MSF.get_TextMatrix(MSF.Row, 15) = "NO" Then
                MSF.set_TextMatrix(MSF.Row, 15, "YES")
                MSF.CellBackColor = System.Drawing.Color.Yellow
            ElseIf MSF.get_TextMatrix(MSF.Row, 15) = "YES" Then
                MSF.set_TextMatrix(MSF.Row, 15, "NO")
                MSF.CellBackColor = System.Drawing.Color.Pink
            End If
        End If

        If MSF.Col = 13 Then
            SetTextBox()
        End If
    End Sub

    ''' <summary>
    ''' Enter (key code 13) does the same as a click, so the grid can be worked from the keyboard.
    ''' </summary>
    Private Sub MSF_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent
        If e.keyAscii = 13 Then
            If MSF.Col = 15 Then
                If MSF.get_TextMatrix(MSF.Row, 15) = "NO" Then
                    MSF.set_TextMatrix(MSF.Row, 15, "YES")
                    MSF.CellBackColor = System.Drawing.Color.Yellow
                ElseIf MSF.get_TextMatrix(MSF.Row, 15) = "YES" Then
                    MSF.set_TextMatrix(MSF.Row, 15, "NO")
                    MSF.CellBackColor = System.Drawing.Color.Pink
                End If
            End If

            If MSF.Col = 13 Then
                SetTextBox()
            End If
        End If
    End Sub

    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        NewData()
    End Sub

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click

        ' Flg first serves as the loop's start row and is later reused as the found-or-not flag
        ' for the dispatch number.
        Dim Flg, flg1, i As Integer
        Flg = 1
        Dim qty As Integer
        qty = MSF.Rows - 1
        ' Looks for a data row with anything in the quantity column, and stops at any non-blank
        ' text, even "0". If no row matches, the For loop leaves i at qty + 1, which triggers the
        ' message.
        For i = Flg To qty
            If Not Val(MSF.get_TextMatrix(i, 13)) = 0 Or Not MSF.get_TextMatrix(i, 13) = "" Then
                Exit For
            End If
        Next
        If i > qty Then
            MsgBox("Please enter Quantity")
            Exit Sub
        End If

        If ChkMonthEnd("Physical Dispatch Machine", mtbphysicaldispdate.Text) Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        End If

        ' The right checked depends on the mode: Add in insert mode, Edit otherwise. When the
        ' right is missing, NewData resets the form and sets the button from the Add right again.
        ' The save goes on only if the button is still enabled after that.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        If btnsave1.Enabled = False Then
            NewData()
        End If
        If btnsave1.Enabled = False Then Exit Sub


        If Gridtxtdispatchno.TextBox1.Text = "" Then

            MsgBox("Please Enter The Dispatch No. ", MsgBoxStyle.Information, MsgTitle)
            Gridtxtdispatchno.TextBox1.Focus()

        Else

            ' Flg becomes 1 if any complete dispatch entry already exists for this dispatch
            ' number.
            Flg = 0
            sql = "SELECT * FROM TrnPhysicalDispatch INNER JOIN TrnPhysicalDispatchL ON TrnPhysicalDispatch.EntNo = TrnPhysicalDispatchL.EntNo" & _
            " WHERE TrnPhysicalDispatch.IsEditDel = 'C' AND TrnPhysicalDispatch.DispatchNo = @DispatchNo"

            Cn.Close()
            Cn.Open()

            Cmd = New SqlClient.SqlCommand(sql, Cn)
            Cmd.Parameters.AddWithValue("@DispatchNo", Gridtxtdispatchno.TextBox1.Text)
            dr = Cmd.ExecuteReader
            If (dr.Read) = True Then
                Flg = 1
            Else
                Flg = 0
            End If
            Cn.Close()

            If Flg = 1 Then

                ' When the dispatch already has entries, at least one line must still be not YES.
                ' Otherwise everything is dispatched, and the number is cleared so another can be
                ' chosen. This check is skipped for a dispatch number with no entries.
                sql = "SELECT TrnPhysicalDispatch.DispatchNo, TrnPhysicalDispatchL.CdItem, TrnPhysicalDispatchL.ReqQty, TrnPhysicalDispatchL.PendQty, " & _
                " TrnPhysicalDispatchL.Qty, TrnPhysicalDispatchL.DispStatus FROM TrnPhysicalDispatch INNER JOIN TrnPhysicalDispatchL ON" & _
                " TrnPhysicalDispatch.EntNo = TrnPhysicalDispatchL.EntNo WHERE TrnPhysicalDispatch.IsEditDel = 'C' AND" & _
                " TrnPhysicalDispatchL.DispStatus <> 'YES' AND TrnPhysicalDispatch.DispatchNo = @DispatchNo ORDER BY TrnPhysicalDispatchL.CdItem"

                Cn.Close()
                Cn.Open()
                Cmd = New SqlClient.SqlCommand(sql, Cn)
                Cmd.Parameters.AddWithValue("@DispatchNo", Gridtxtdispatchno.TextBox1.Text)
                dr = Cmd.ExecuteReader
                If (dr.Read) = True Then
                Else
                    MsgBox("All Item Is Dispatch of '" & Gridtxtdispatchno.TextBox1.Text & "', So You Can't Dispatch More Item")
                    Gridtxtdispatchno.TextBox1.Text = ""
                    Gridtxtdispatchno.gridvis()
                    Gridtxtdispatchno.TextBox1.Focus()
                    Cn.Close()
                    Exit Sub

                End If
            End If
            ' Finds the equipment whose trimmed Series and DocNo, joined by a hyphen, equal the
            ' dispatch number; Series "EQ " and DocNo " 12" match "EQ-12". PhyDisp is read as a
            ' string and converted with Val.
            sql = "SELECT  MstItm.PhyDisp, TrnEQP.EndDt FROM TRNEQP,MSTITM WHERE TRNEQP.EQPNM=MSTITM.CDITEM AND MSTITM.DATA='EQP' AND (LTRIM(RTRIM(TRNEQP.SERIES))+'-'+ LTRIM(RTRIM(TRNEQP.DOCNO))) = @DispatchNo AND (TrnEqp.IsEditDel = 'C') "
            Cn.Close()
            Cn.Open()
            Cmd = New SqlClient.SqlCommand(sql, Cn)
            Cmd.Parameters.AddWithValue("@DispatchNo", Gridtxtdispatchno.TextBox1.Text)
            dr = Cmd.ExecuteReader
            Dim physicaldispflag As Integer = 0
            If (dr.Read) = True Then
                If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                    flg1 = Val(dr.GetString(0).ToString)
                End If
                If Not Convert.ToString(dr.GetValue(1)) = " " And Not IsDBNull(dr.GetValue(1)) Then
                    physicaldispflag = 1
                End If
            End If
            ' An equipment row with a non-null EndDt allows saving outright. Otherwise saving
            ' needs the item's PhyDisp value to be 1. With no equipment row both flags stay 0, and
            ' the save is refused.
            If physicaldispflag = 1 Then
                Call SaveData()
            ElseIf physicaldispflag = 0 Then
                If flg1 = 1 Then
                    Call SaveData()
                Else
                    MsgBox("You are not permitted to Dispatch Machine")
                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' Deleting is blocked by the same month-end lock as saving, checked against the entry date on
    ''' the form.
    ''' </summary>
    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        If ChkMonthEnd("Physical Dispatch Machine", mtbphysicaldispdate.Text) Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        Else
            DeleteData()
        End If
    End Sub

    ''' <summary>
    ''' After a record is loaded, save and delete are enabled from the Edit and Del rights, since
    ''' the form is now editing an existing entry.
    ''' </summary>
    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        SearchData()
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' The printing right is checked again on each click. cmbprint "1" gives the HTML preview,
        ' "2" the other preview, and any other value prints nothing.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then : Exit Sub : End If
        If (cmbprint.Text = "1") Then : Call PrintPreviewHtml() : Exit Sub : End If
        If (cmbprint.Text = "2") Then : Call PrintPreview() : Exit Sub : End If
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Puts the form into insert mode with empty fields, the running weight total at zero and a
    ''' grid of header plus one row.
    ''' </summary>
    Private Sub NewData()
        lblmode.Text = "INSERT MODE"
        LBLEFTtotweight.Text = "Total Weight : " : totweight1 = 0.0
        txtcodeno.Text = ""

        Gridtxtphysicaldispseries.Enabled = True
        Gridtxtphysicaldispseries.TextBox1.Text = "" : Gridtxtphysicaldispseries.gridvis()
        txtphysicaldispno.Enabled = True
        txtphysicaldispno.Text = ""

        mtbphysicaldispdate.Enabled = True
        mtbphysicaldispdate.Text = ""

        GridtxtdispatchPartyNm.Enabled = True
        GridtxtdispatchPartyNm.TextBox1.Enabled = True
        GridtxtdispatchPartyNm.TextBox1.Text = "" : GridtxtdispatchPartyNm.gridvis()

        Gridtxtdispatchno.Enabled = True
        Gridtxtdispatchno.TextBox1.Enabled = True
        Gridtxtdispatchno.TextBox1.Text = "" : Gridtxtdispatchno.gridvis()
        LBLEFT.Text = ""

        txttranspoternm.Text = ""
        txttruckno.Text = ""
        txtdrivernm.Text = ""
        txtcontactno.Text = ""

        MSF.Rows = 1
        MSF.Rows = 2

        ' codegenerate and fillseries run after the fields are cleared. The date is then set from
        ' ServerDateTime rather than left blank.
        Call codegenerate()
        Call fillseries()
        mtbphysicaldispdate.Text = ServerDateTime
        Gridtxtphysicaldispseries.TextBox1.Focus()
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub

End Class
End Namespace
