' Validates a machine number typed as series-docno, finds that machine in the equipment records,
' and loads its parts into the MSF grid for dispatch. Enter then walks the user through the
' transporter, truck, driver and contact fields. Gridtxtdispatchno_Leave drives the flow: it
' resolves the machine code and name, calls FillMSF1 when a dispatch with the same number is saved
' for this branch, and otherwise calls FillMSF. Every method reuses the shared cn, cmd, dr and
' sql, closing and reopening cn before each query, so these calls must not overlap. FillMSF also
' rewrites TempDB.dbo.dispatchItem and VIEW_InwardQuantity through cn1, which every caller shares.
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_PhysicalDispatchMachine
    Inherits System.Windows.Forms.Form

    Private Sub Gridtxtdispatchno_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gridtxtdispatchno.Leave
        Dim MacCode$ = "", MacName$ = ""
        Dim MacNm() As String
        ' The shared running weight starts again from zero each time a machine number is entered.
        totweight1 = 0
        If Len(Trim(Gridtxtdispatchno.TextBox1.Text)) = 0 Then
            MsgBox("Please Enter The Machine No. ", MsgBoxStyle.Information, MsgTitle)
            Gridtxtdispatchno.TextBox1.Focus()
            Exit Sub
        End If
        ' Machine numbers are only accepted in series-docno form, so text without a hyphen is
        ' rejected before any query runs.
        If Gridtxtdispatchno.TextBox1.Text.Contains("-") Then
            MacNm = Gridtxtdispatchno.TextBox1.Text.Split("-")
        Else
            MsgBox("Please Check The Machine No.", MsgBoxStyle.Information, MsgTitle)
            Gridtxtdispatchno.TextBox1.Focus()
            Exit Sub
        End If

        ' The trimmed SERIES and DOCNO are joined with a hyphen and compared with the whole text,
        ' so series "M" with docno "12" matches "M-12". Only live rows (IsEditDel 'C') whose item
        ' is an EQP master item count.
        sql = "SELECT TrnEqp.EQPNO,MSTITM.ITEMNME FROM TRNEQP,MSTITM WHERE TRNEQP.EQPNM=MSTITM.CDITEM AND MSTITM.DATA='EQP' AND (LTRIM(RTRIM(TRNEQP.SERIES))+'-'+ LTRIM(RTRIM(TRNEQP.DOCNO))) = @MachineNo AND (TrnEqp.IsEditDel = 'C') "
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@MachineNo", Gridtxtdispatchno.TextBox1.Text)
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' A null or single-space equipment number leaves MacCode empty, which later leads to
            ' the "Check The Machine No" message.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                LBLEFT.Text = dr.GetString(0) + " * " + dr.GetString(1)
                MacCode = dr.GetString(0)
                MacName = dr.GetString(1)
            End If
        Else
            MsgBox("Please Check The Machine No.", MsgBoxStyle.Information, MsgTitle)
            Gridtxtdispatchno.TextBox1.Focus()
            Exit Sub
        End If
        cn.Close()
        If MacCode <> "" Then
            ' The dispatch number is the same text as the machine number, so this checks whether
            ' this branch already has a live dispatch saved for the machine.
            sql = "SELECT DispatchNo FROM TrnPhysicalDispatch WHERE DispatchNo = @DispatchNo" & " And IsEditDel='C' And BranchNo=@BranchNo"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@DispatchNo", Gridtxtdispatchno.TextBox1.Text)
            cmd.Parameters.AddWithValue("@BranchNo", branchno.ToString)
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' An exact text match reloads the saved dispatch through FillMSF1. Any other
                ' result rebuilds the grid from equipment data.
                If dr.GetString(0) = Gridtxtdispatchno.TextBox1.Text Then
                    FillMSF1()
                Else
                    FillMSF(MacCode, MacName)
                End If
            Else
                FillMSF(MacCode, MacName)
            End If
        Else
            MsgBox("Please Check The Machine No", MsgBoxStyle.Information, MsgTitle)
            Gridtxtdispatchno.TextBox1.Focus()
            Exit Sub
        End If
        If Gridtxtdispatchno.TextBox1.Text = "" Then
            MsgBox("Please Enter The Dispatch No. ", MsgBoxStyle.Information, MsgTitle)
            Gridtxtdispatchno.TextBox1.Focus()
        Else
            Dim count As Integer = 0
            ' Only checks whether the dispatch has at least one line, without filtering by branch.
            ' The result becomes count 1 or 0.
            sql = "SELECT * FROM TrnPhysicalDispatch INNER JOIN TrnPhysicalDispatchL ON TrnPhysicalDispatch.EntNo = TrnPhysicalDispatchL.EntNo WHERE TrnPhysicalDispatch.IsEditDel = 'C' AND TrnPhysicalDispatch.DispatchNo = @DispatchNo"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@DispatchNo", Gridtxtdispatchno.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then
                count = 1
            Else
                count = 0
            End If
            cn.Close()

            If count = 1 Then
                ' Selects the lines still pending (DispStatus not 'YES'). If none remain, every
                ' item has already gone out.
                sql = "SELECT TrnPhysicalDispatch.DispatchNo, TrnPhysicalDispatchL.CdItem, TrnPhysicalDispatchL.ReqQty, TrnPhysicalDispatchL.PendQty, " & _
                    " TrnPhysicalDispatchL.Qty, TrnPhysicalDispatchL.DispStatus " & _
                     "FROM TrnPhysicalDispatch INNER JOIN TrnPhysicalDispatchL ON TrnPhysicalDispatch.EntNo = TrnPhysicalDispatchL.EntNo " & _
                     "WHERE TrnPhysicalDispatch.IsEditDel = 'C' AND TrnPhysicalDispatch.DispatchNo = @DispatchNo " & _
                     "AND TrnPhysicalDispatchL.DispStatus <> 'YES' " & _
                     "ORDER BY TrnPhysicalDispatchL.CdItem"
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@DispatchNo", Gridtxtdispatchno.TextBox1.Text)
                dr = cmd.ExecuteReader
                If dr.Read Then
                Else
                    ' The box is cleared and focus stays on it, so the user cannot go on to the
                    ' transporter fields with a fully dispatched machine.
                    MsgBox("All Item Is Dispatch of '" & Gridtxtdispatchno.TextBox1.Text & "', So You Can't Dispatch More Item")
                    Gridtxtdispatchno.TextBox1.Text = ""
                    Gridtxtdispatchno.gridvis()
                    Gridtxtdispatchno.TextBox1.Focus()
                    cn.Close()
                    Exit Sub
                End If
            End If
            ' Only reached when the machine was found and still has items to dispatch.
            txttranspoternm.Focus()
        End If
    End Sub

    Private Sub txttranspoternm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txttranspoternm.KeyPress
        ' Key code 13 is Enter. Each of these four handlers blocks on empty text and otherwise
        ' moves on in the order transporter, truck, driver, contact.
        If Asc(e.KeyChar) = 13 Then
            If txttranspoternm.Text = "" Then
                MsgBox("Please Enter The Transpoter Name.", MsgBoxStyle.Information, MsgTitle)
                txttranspoternm.Focus()
                Exit Sub
            End If
            txttruckno.Focus()
        End If

    End Sub
    Private Sub txttruckno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txttruckno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If txttruckno.Text = "" Then
                MsgBox("Please Enter The Truck No.", MsgBoxStyle.Information, MsgTitle)
                txttruckno.Focus()
                Exit Sub
            End If
            txtdrivernm.Focus()
        End If
    End Sub
    Private Sub txtdrivernm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdrivernm.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If txtdrivernm.Text = "" Then
                MsgBox("Please Enter The Driver Name.", MsgBoxStyle.Information, MsgTitle)
                txtdrivernm.Focus()
                Exit Sub
            End If
            txtcontactno.Focus()
        End If
    End Sub
    Private Sub txtcontactno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcontactno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If txtcontactno.Text = "" Then
                MsgBox("Please Enter The Contact No.", MsgBoxStyle.Information, MsgTitle)
                txtcontactno.Focus()
                Exit Sub
            End If
            ' After the last header field, the grid's first data row and column 13 are selected
            ' before SetTextBox is called.
            MSF.Row = 1
            MSF.Col = 13 ' DISPatQTY Column
            SetTextBox()
        End If
    End Sub

    ''' <summary>
    ''' Builds TempDB.dbo.dispatchItem in stages: clear it, add the PAK lines from the machine's
    ''' equipment entry, add the DI parts from the machine master, total the inward and issued
    ''' quantities into InwQty, then copy every row into MSF.
    ''' </summary>
    Private Sub FillMSF(ByVal MacNo$, ByVal MacName$)
        Dim ItemCode As Integer
        ' The temp table is shared, so it is emptied first to drop rows left by the previous
        ' machine.
        sql = "Delete from TempDB.dbo.dispatchItem"
        cn1.Execute(sql)
        ' Copies the equipment lines tagged PAK with nonzero UQty from the live entry whose
        ' series-docno equals the typed text. DocNo goes through STR and trimming so it compares
        ' as text. Quotes are doubled to keep the text a literal.
        sql = "Insert into Tempdb.dbo.dispatchItem(itemcode,itemno,itemnme,unit,Qty,weight,YESORNO,Data) " _
            & "SELECT TrnEQPL.ItemCode, MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, TrnEQPL.UQty, ROUND(MstItm.ItWeight,2) AS Weight, TrnEQPL.YESORNO, 'PAK' as Data " _
            & "FROM TrnEQP INNER JOIN TrnEQPL ON TrnEQP.EntNo = TrnEQPL.EntNo " _
            & "INNER JOIN MstItm ON TrnEQPL.ItemCode = MstItm.CdItem " _
            & "WHERE TrnEQP.IsEditDel = 'C' " _
            & "AND LTRIM(RTRIM(Series)) + '-' + LTRIM(RTRIM(STR(DocNo)))='" & Replace(Gridtxtdispatchno.TextBox1.Text, "'", "''") & "' " _
            & "AND TrnEQPL.Data = 'PAK' AND TrnEQPL.UQty <> 0"
        cn1.Execute(sql)
        ' A name with no master item gives 0, so the DI insert below only picks up MstEQPL rows
        ' coded '0'.
        ItemCode = GetMachineCode(MacName)
        ' Adds the machine master's type P parts tagged DI with a nonzero quantity, in AutoNo
        ' order, after the PAK rows.
        sql = "insert into TempDB.dbo.dispatchItem(itemcode,itemno,itemnme,unit,Qty,weight,Data) " _
            & "SELECT MstItm.CdItem, MstItm.ItemNo, MstItm.ItemNmE, MstEQPL.Unit, MstEQPL.Qty * '1' AS Qty, " _
            & "ROUND(MstItm.ItWeight,2) AS weight, 'DI' AS Data " _
            & "FROM MstEQPL " _
            & "INNER JOIN MstItm ON MstEQPL.ItemCode = MstItm.CdItem " _
            & "WHERE MstEQPL.Data = 'DI' " _
            & "AND MstEQPL.CdItem = '" & ItemCode.ToString & "' " _
            & "AND MstEQPL.Type = 'P' " _
            & "AND (MstEQPL.Qty * '1' <> 0) " _
            & "ORDER BY MstEQPL.AutoNo"
        cn1.Execute(sql)

        ' The view filters on the current machine number, so it is dropped and recreated on every
        ' call.
        sql = "if exists (SELECT name, xtype FROM sysobjects WHERE xtype = 'v' AND name = 'VIEW_InwardQuantity') drop view VIEW_InwardQuantity"
        cn1.Execute(sql)
        ' Sums the inward quantity per item over live inward entries whose EqpNo equals the typed
        ' machine number.
        sql = "create view VIEW_InwardQuantity as  " _
            & "(SELECT TOP 100 PERCENT Mstitm.CdItem,Mstitm.ItemNo,Mstitm.ItemNme,Mstitm.Unit,sum(Trnfgiinwardl.InwQty) As InwQty " _
            & " from  trnfgiinward, trnfgiinwardl, Mstitm " _
            & " Where trnfgiinward.entno = trnfgiinwardl.entno " _
            & " and TrnFgiinwardl.cditem=MstItm.Cditem " _
            & " and TrnFgiInward.EqpNo= '" & Replace(Gridtxtdispatchno.TextBox1.Text, "'", "''") & "' " _
            & "And TrnFgiInward.IsEditDel = 'C'" _
            & " Group By Mstitm.CdItem,Mstitm.ItemNo,Mstitm.ItemNme,Mstitm.Unit)"
        cn1.Execute(sql)
        ' Items with no inward rows get no match and keep a null InwQty, so the next statement
        ' sets them to 0 before anything is added.
        sql = "Update tempdb.dbo.DispatchItem Set Tempdb.dbo.DispatchItem.InwQty = View_InwardQuantity.InwQty From " & _
            "View_InwardQuantity Where Tempdb.dbo.DispatchItem.ItemCode=View_InwardQuantity.CdItem"
        cn1.Execute(sql)

        sql = "Update Tempdb.Dbo.DispatchItem Set InwQty=0 Where InwQty is Null"
        cn1.Execute(sql)

        ' Adds the PQty issued against this machine and branch (issue type MACH, status C or P).
        ' The CASE gives 0 when there are no issue rows, so an item with inward 5 and issued 3
        ' ends at 8, and one with neither stays 0.
        sql = "Update tempdb.dbo.DispatchItem Set Tempdb.dbo.DispatchItem.InwQty = InwQty + (select " _
            & "abc = CASE WHEN  sum(TrnSubIssueL.PQty)IS NOT NULL THEN sum(TrnSubIssueL.PQty) Else 0 End " _
            & "from TrnSubIssueL, TrnIssue ,Mstitm where (TrnIssue.IsEditDel = 'C' OR TrnIssue.IsEditDel = 'P') And MstItm.Data = 'ITM' and " _
            & " TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem " _
            & "AND TrnSubIssueL.CdItem = tempdb.dbo.DispatchItem.ItemCode And TrnIssue.IssueTyp='MACH' and TrnIssue.BranchNo='" & Replace(branchno.ToString, "'", "''") & "' and TrnIssue.MachineId = '" & Replace(Gridtxtdispatchno.TextBox1.Text, "'", "''") & "')"
        cn1.Execute(sql)
        ' Setting Rows to 1 and then 2 drops the old data rows and leaves one empty row to fill.
        MSF.Rows = 1
        MSF.Rows = 2
        sql = "SELECT * FROM tempdb.dbo.dispatchItem ORDER BY AutoNo"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        ' Reads the temp table columns by position: 1, 2, 3 and 4 go to grid columns 1, 3, 5 and
        ' 7, 5 to 9, 6 to 17, and 9 into both 10 and 11. Each read adds a new row, so the grid
        ' ends with one empty row.
        Do While dr.Read
            Msf.Set_TextMatrix(Msf.Row, 0, Msf.Row)
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                Msf.Set_TextMatrix(Msf.Row, 1, dr.GetInt64(1))
            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                Msf.Set_TextMatrix(Msf.Row, 3, dr.GetString(2))
            End If
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                Msf.Set_TextMatrix(Msf.Row, 5, dr.GetString(3))
            End If
            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                Msf.Set_TextMatrix(Msf.Row, 7, dr.GetString(4))
            End If
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then
                Msf.Set_TextMatrix(Msf.Row, 9, VB6.Format(dr.GetDouble(5), "0.00"))
            End If
            If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then
                Msf.Set_TextMatrix(Msf.Row, 17, VB6.Format(dr.GetDouble(6), "0.00"))
            End If

            If Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) Then
                Msf.Set_TextMatrix(Msf.Row, 10, VB6.Format(dr.GetDouble(9), "0.00"))
                Msf.Set_TextMatrix(Msf.Row, 11, VB6.Format(dr.GetDouble(9), "0.00"))
            End If
            ' Every loaded row starts with status NO, and that cell is painted pink.
            MSF.Set_TextMatrix(MSF.Row, 15, "NO")
            If MSF.Get_TextMatrix(MSF.Row, 15) = "NO" Then
                MSF.Col = 15
                MSF.CellBackColor = Color.Pink
            End If
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1

        Loop
        cn.Close()
    End Sub

    ''' <summary>
    ''' Returns the CdItem of the first master item whose English name matches, or 0 when there is
    ''' none. The Int64 value is narrowed to Integer, so a code above that range raises an overflow.
    ''' </summary>
    Private Function GetMachineCode(ByVal macnm As String) As Integer
        sql = "select Cditem from MstItm where ItemNmE = @ItemName"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemName", macnm.ToString)
        dr = cmd.ExecuteReader
        If dr.Read Then
            GetMachineCode = dr.GetInt64(0)
        Else
            GetMachineCode = 0
        End If
        cn.Close()
    End Function
End Class
End Namespace
