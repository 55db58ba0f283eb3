' Rebuilds a dispatch summary for one machine dispatch number and shows it in the MSF grid, plus
' small handlers for the form's date, party and option controls. FillSearchData empties the shared
' work table Tempdb.dbo.DispatchData, fills it with partial rows from several sources, patches
' nulls, and then reads one grouped result into the grid. It uses two connections: cn1 runs the
' work-table statements and cn reads the final result. The table, and the view VIEW_InwardQuantity
' built from it, are shared state, so the order of the statements decides what the grid shows.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_PhysicalDispatchMachine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the grid for the dispatch number typed in gridtxtdispatchno, adding the lines of entry
    ''' entno1 as the quantity of the current entry, and then totals quantity times weight into
    ''' LBLEFTtotweight.
    ''' </summary>
    Private Sub FillSearchData(ByVal entno1 As Integer)
        Dim s As String
        ' Single quotes are doubled so that the dispatch number stays inside the quoted SQL
        ' literals below.
        Dim dispatchNo As String = Replace(gridtxtdispatchno.TextBox1.Text, "'", "''")

        ' The work table is emptied first, so the grouped read at the end sees only rows added by
        ' this call.
        sql = "Delete from Tempdb.dbo.DispatchData"
        cn1.Execute(sql)

        ' Each insert fills only some of the quantity columns (here ReqQty), and leaves the rest
        ' null until the zero-filling updates further down.
        sql = "insert into Tempdb.dbo.DispatchData(CdItem,ItemNo,ItemNmE,Unit,ReqQty, Weight)   SELECT DISTINCT TrnPhysicalDispatchL.CdItem, MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, TrnPhysicalDispatchL.ReqQty,                                              ROUND(TrnPhysicalDispatchL.Weight,2) as Weight FROM TrnPhysicalDispatchL INNER JOIN TrnPhysicalDispatch ON TrnPhysicalDispatchL.EntNo = TrnPhysicalDispatch.EntNo INNER JOIN MstItm ON TrnPhysicalDispatchL.CdItem = MstItm.CdItem  WHERE TrnPhysicalDispatch.DispatchNo = '" & dispatchNo & "' And TrnPhysicalDispatch.IsEditDel='C'"
        cn1.Execute(sql)

        ' Adds received quantity (RecQty) summed per item, dispatch status and weight, so one item
        ' can get several rows if its status or weight differs.
        sql = "insert into Tempdb.dbo.DispatchData(CdItem,ItemNo,ItemNmE,Unit,RecQty,DispStatus, Weight) SELECT TrnPhysicalDispatchL.CdItem, MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, SUM(TrnPhysicalDispatchL.Qty) AS RecQty, TrnPhysicalDispatchL.DispStatus, ROUND(TrnPhysicalDispatchL.Weight,2) as Weight FROM TrnPhysicalDispatchL INNER JOIN TrnPhysicalDispatch ON TrnPhysicalDispatchL.EntNo = TrnPhysicalDispatch.EntNo INNER JOIN MstItm ON TrnPhysicalDispatchL.CdItem = MstItm.CdItem  WHERE TrnPhysicalDispatch.DispatchNo = '" & dispatchNo & "' And TrnPhysicalDispatch.IsEditDel='C' GROUP BY MstItm.ItemNmE, TrnPhysicalDispatchL.CdItem, MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, TrnPhysicalDispatchL.DispStatus, TrnPhysicalDispatchL.Weight"
        cn1.Execute(sql)

        ' Adds inward quantity from finished-goods inward entries whose EqpNo equals the dispatch
        ' number; these rows carry no status or weight.
        sql = "insert into tempdb.dbo.dispatchdata(CdItem,ItemNo,ItemNme,Unit,InwQty)  select Mstitm.cditem,Mstitm.ItemNo,MstItm.ItemNme,MstItm.Unit,SUM(Trnfgiinwardl.InwQty) as InwQty  from trnfgiinward  inner join TRNFGIINWARDL ON  trnfgiinward.entno = trnfgiinwardl.entno  inner join  MSTITM ON TrnFgiinwardl.cditem=MstItm.Cditem  where TrnFgiInward.EqpNo= '" & dispatchNo & "' And TrnFgiInward.IsEditDel = 'C'  Group By Mstitm.cditem,Mstitm.ItemNo,MstItm.ItemNme,MstItm.Unit"
        cn1.Execute(sql)

        ' Adds quantity issued to the machine whose id equals the dispatch number, counting issues
        ' in state C or P, and only for items that appear on that dispatch.
        sql = "insert into tempdb.dbo.dispatchdata(CdItem,ItemNo,ItemNme,Unit,InwQty)  Select Mstitm.cditem,Mstitm.ItemNo,MstItm.ItemNme,MstItm.Unit,SUM(TrnSubIssuel.Issue) as InwQty  from trnsubissuel Join MstItm on TrnsubIssuel.CdItem=MstItm.CdItem join trnissue on trnissue.entno=trnsubissuel.entno  where trnissue.issuetyp='MACH' and trnissue.machineid= '" & dispatchNo & "' and (TrnIssue.IsEditDel='C' Or TrnIssue.IsEditDel='P') And TrnSubIssuel.CdItem in ( select CdItem from TrnPhysicalDispatchl,TrnPhysicalDispatch Where TrnPhysicalDispatch.entno= TrnPhysicalDispatchl.entno and TrnPhysicalDispatch.Dispatchno ='" & dispatchNo & "') Group By Mstitm.cditem,Mstitm.ItemNo,MstItm.ItemNme,MstItm.Unit"
        cn1.Execute(sql)

        ' The view is dropped if it exists, so that the CREATE VIEW below does not fail on a
        ' second search.
        sql = "if exists (SELECT name, xtype FROM sysobjects WHERE xtype = 'v' AND name = 'VIEW_InwardQuantity') drop view VIEW_InwardQuantity"
        cn1.Execute(sql)

        ' The view lists, per item, the status (YES or NO) and non-zero weight already present in
        ' the work table, and the two updates below take their values from it.
        sql = "create view VIEW_InwardQuantity as SELECT TOP 100 PERCENT cditem,itemno,itemnme,unit,dispstatus,weight from tempDB.dbo.dispatchdata where tempDB.dbo.dispatchdata.dispstatus in ('YES','NO') AND WEIGHT <> 0" & _
              "GROUP BY cditem,itemno,itemnme,unit,dispstatus,weight"
        cn1.Execute(sql)

        ' Adds the lines of entry entno1 as Qty, the quantity of the entry being shown, together
        ' with its weight.
        sql = "insert into Tempdb.dbo.DispatchData(CdItem,ItemNo,ItemNmE,Unit,Qty, Weight)" & _
       "SELECT TrnPhysicalDispatchL.CdItem, MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, TrnPhysicalDispatchL.Qty, ROUND(TrnPhysicalDispatchL.Weight,2) as Weight FROM TrnPhysicalDispatchL INNER JOIN MstItm ON TrnPhysicalDispatchL.CdItem = MstItm.CdItem WHERE TrnPhysicalDispatchL.EntNo = '" & entno1.ToString & "' "
        cn1.Execute(sql)

        ' Rows without a status, such as the inward and issue rows, take the status that the view
        ' gives for the same item; the next statement fills missing weight the same way.
        sql = " Update Tempdb.dbo.Dispatchdata set DispStatus = View_InwardQuantity.Dispstatus from View_InwardQuantity where Tempdb.Dbo.Dispatchdata.Cditem=View_InwardQuantity.Cditem and Tempdb.dbo.Dispatchdata.dispstatus is null "
        cn1.Execute(sql)
        sql = " Update Tempdb.dbo.Dispatchdata set weight = View_InwardQuantity.weight from View_InwardQuantity where Tempdb.Dbo.Dispatchdata.Cditem=View_InwardQuantity.Cditem and Tempdb.dbo.Dispatchdata.weight is null "
        cn1.Execute(sql)
        ' If any row of an item says YES, every row of that item becomes YES, so the grouped read
        ' below does not split the item by status.
        sql = "UPDATE Tempdb.dbo.DispatchData SET DispStatus = 'YES' WHERE (CdItem IN ((SELECT CdItem FROM Tempdb.dbo.DispatchData GROUP BY CdItem, DispStatus HAVING (DispStatus = 'YES'))))"
        cn1.Execute(sql)
        ' Rows still without a status after the view lookup count as NO.
        sql = " update Tempdb.Dbo.DispatchData set DispStatus ='NO' where DispStatus is Null "
        cn1.Execute(sql)

        ' Nulls must become zero because the final sums use InwQty - RecQty and RecQty - qty, and
        ' a null on either side would make that row's value null and drop it from the sum.
        sql = " update Tempdb.Dbo.DispatchData set ReqQty =0 where ReqQty is Null "
        cn1.Execute(sql)
        sql = " update Tempdb.Dbo.DispatchData set RecQty =0 where RecQty is Null "
        cn1.Execute(sql)
        sql = " update Tempdb.Dbo.DispatchData set InwQty =0 where InwQty is Null "
        cn1.Execute(sql)
        sql = " update Tempdb.Dbo.DispatchData set PendQty =0 where PendQty is Null "
        cn1.Execute(sql)

        sql = " update Tempdb.Dbo.DispatchData set Qty =0 where Qty is Null "
        cn1.Execute(sql)
        sql = " update Tempdb.Dbo.DispatchData set Weight =0 where Weight is Null "
        cn1.Execute(sql)

        ' Shrinking to 1 row and growing back to 2 clears earlier results and leaves one empty
        ' data row for the loop to fill.
        MSF.Rows = 1
        MSF.Rows = 2
        ' Worked example for one item: InwQty 10, RecQty 6 and Qty 2 give PendingQty (10 - 6) + 2
        ' = 6 and TotDispQty 6 - 2 = 4.
        sql = "SELECT CdItem, ItemNo, ItemNmE, Unit, SUM(ReqQty) AS reqqty, SUM(InwQty - RecQty) + SUM(Qty) AS PendingQty, SUM(Qty) AS qty, DispStatus, Weight,Sum(InwQty) As InwQty,Sum(RecQty-qty) As TotDispQty FROM Tempdb.Dbo.DispatchData GROUP BY CdItem, ItemNo, ItemNmE, Unit, DispStatus, Weight"
        cn.Close()
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        ' Each result row goes into the current grid row, and then a new row is added and the
        ' cursor moves down, so a blank last row always remains.
        dr = cmd.ExecuteReader
        Do While dr.Read()
            ' Grid columns used: 1 CdItem, 3 ItemNo, 5 name, 7 unit, 9 required, 10 inward, 11
            ' pending, 13 qty, 14 dispatched, 15 status, 17 weight.
            MSF.TextMatrix(MSF.Row, 0) = MSF.Row
            If (Not ((Convert.ToString(dr.GetValue(0)) = " ")) And Not (dr.IsDBNull(0))) Then
                Dim SNo As Long
                SNo = dr.GetInt64(0)
                s = SNo.ToString
                MSF.TextMatrix(MSF.Row, 1) = s.ToString
            End If
            If (Not ((Convert.ToString(dr.GetValue(1)) = " ")) And Not (dr.IsDBNull(1))) Then
                s = dr.GetString(1)
                MSF.TextMatrix(MSF.Row, 3) = s.ToString
            End If
            If (Not ((Convert.ToString(dr.GetValue(2)) = " ")) And Not (dr.IsDBNull(2))) Then
                s = dr.GetString(2)
                MSF.TextMatrix(MSF.Row, 5) = s.ToString
            End If
            If (Not ((Convert.ToString(dr.GetValue(3)) = " ")) And Not (dr.IsDBNull(3))) Then
                s = dr.GetString(3)
                MSF.TextMatrix(MSF.Row, 7) = s.ToString
            End If
            If (Not ((Convert.ToString(dr.GetValue(4)) = " ")) And Not (dr.IsDBNull(4))) Then
                s = VB6.Format(dr.GetDouble(4), "0.00")
                MSF.TextMatrix(MSF.Row, 9) = s.ToString
            End If
            If (Not ((Convert.ToString(dr.GetValue(9)) = " ")) And Not (dr.IsDBNull(9))) Then
                s = VB6.Format(dr.GetDouble(9), "0.00")
                MSF.TextMatrix(MSF.Row, 10) = s.ToString
            End If
            If (Not ((Convert.ToString(dr.GetValue(10)) = " ")) And Not (dr.IsDBNull(10))) Then
                s = VB6.Format(dr.GetDouble(10), "0.00")
                MSF.TextMatrix(MSF.Row, 14) = s.ToString
            End If
            If (Not ((Convert.ToString(dr.GetValue(5)) = " ")) And Not (dr.IsDBNull(5))) Then
                s = VB6.Format(dr.GetDouble(5), "0.00")
                MSF.TextMatrix(MSF.Row, 11) = s.ToString
            End If
            If (Not ((Convert.ToString(dr.GetValue(6)) = " ")) And Not (dr.IsDBNull(6))) Then
                s = VB6.Format(dr.GetDouble(6), "0.00")
                MSF.TextMatrix(MSF.Row, 13) = s.ToString
            End If
            If (Not ((Convert.ToString(dr.GetValue(7)) = " ")) And Not (dr.IsDBNull(7))) Then
                s = dr.GetString(7)
                MSF.TextMatrix(MSF.Row, 15) = s.ToString
            End If

            If (Not ((Convert.ToString(dr.GetValue(8)) = " ")) And Not (dr.IsDBNull(8))) Then
                s = VB6.Format(dr.GetDouble(8), "0.00")
                MSF.TextMatrix(MSF.Row, 17) = s.ToString
            End If


            ' The status cell is colored pink for NO and yellow for anything else, which includes
            ' YES and an empty cell.
            If MSF.TextMatrix(MSF.Row, 15) = "NO" Then
                MSF.Col = 15
                MSF.CellBackColor = Drawing.Color.Pink
            Else
                MSF.Col = 15
                MSF.CellBackColor = Drawing.Color.Yellow
            End If

            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
        Loop
        cn.Close()

        ' Sums qty times weight over the data rows; for example, qty 4 at weight 2.50 adds 10.00,
        ' and the blank last row adds 0 because Val of an empty string is 0.
        totweight1 = 0
        For iii As Integer = 1 To MSF.Rows - 1
            totweight1 = totweight1 + (Val(MSF.TextMatrix(iii, 13)) * Val(MSF.TextMatrix(iii, 17)))
            ' The label is rewritten on every pass, so after the loop it shows the full total.
            LBLEFTtotweight.Text = "Total Weight : " & VB6.Format(totweight1, "0.00")
        Next
    End Sub

    ''' <summary>
    ''' Copies the picked date into the masked date box and moves the user on to the dispatch
    ''' number.
    ''' </summary>
    Private Sub DTP1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTP1.ValueChanged
        mtbphysicaldispdate.Text = DTP1.Text
        Gridtxtdispatchno.TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Resets the total-weight label each time the form is shown.
    ''' </summary>
    Private Sub Frm_PhysicalDispatchMachine_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        LBLEFTtotweight.TextAlign = ContentAlignment.TopLeft
        LBLEFTtotweight.Text = "Total Weight : "

    End Sub

    ''' <summary>
    ''' Stores the checkbox state in the INI file at sPath (section PDMchk, key PDM_chk) as the text
    ''' True or False.
    ''' </summary>
    Private Sub chksaveprint_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chksaveprint.CheckedChanged
        If chksaveprint.Checked = True Then
            INIWrite(sPath, "PDMchk", "PDM_chk", "True")
        Else
            INIWrite(sPath, "PDMchk", "PDM_chk", "False")
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter (character code 13) moves focus on to the dispatch number field.
    ''' </summary>
    Private Sub GridtxtdispatchPartyNm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtdispatchPartyNm.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtdispatchno.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Keeps focus in the party field until it holds the name of an approved ledger whose AccTy is
    ''' SD.
    ''' </summary>
    Private Sub GridtxtdispatchPartyNm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridtxtdispatchPartyNm.Leave
        If GridtxtdispatchPartyNm.TextBox1.Text = "" Then
            If GridtxtdispatchPartyNm.TextBox1.Text = "" Then
                MsgBox("Enter Party Name", MsgBoxStyle.Information, MsgTitle)
                GridtxtdispatchPartyNm.TextBox1.Focus()
                Exit Sub
            End If
        End If
        ' The typed name is passed as a parameter to LIKE, and no wildcards are added, so a row is
        ' found only for a matching name or for a pattern the user typed.
        sql = "SELECT LedNmE FROM MstLedger WHERE AccTy = 'SD' and Approve='1' And LedNme Like @LedNm"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@LedNm", GridtxtdispatchPartyNm.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        ' Only the existence of a row matters here; the name that was found is not read.
        If dr.HasRows Then
        Else
            MsgBox("Enter Valid Party Name", MsgBoxStyle.Information, MsgTitle)
            GridtxtdispatchPartyNm.TextBox1.Focus()
            cn.Close()
            Exit Sub
        End If
        cn.Close()
        gridtxtdispatchno.Focus()
    End Sub

    ''' <summary>
    ''' Checking the box enables the party filter and focuses it; unchecking it clears the text,
    ''' calls gridvis on the control and disables it.
    ''' </summary>
    Private Sub ChkParty_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkParty.CheckedChanged
        If ChkParty.Checked = True Then
            GridtxtParty.Enabled = True
            GridtxtParty.Focus()
        Else
            GridtxtParty.TextBox1.Text = ""
            GridtxtParty.gridvis()
            GridtxtParty.Enabled = False
        End If
    End Sub
End Class
End Namespace
