' Drives a finished-goods inward entry form for one machine number. Load sets up the next entry
' code, the rights-based buttons and the lookup queries. Leaving the machine-number box checks the
' number and calls FillMSF. FillMSF stages required, inwarded, dispatched and issued quantities in
' the TempDB table FGInward and then lists each part that still has a pending quantity in the MSF
' grid. The user types new inward quantities into the floating Txtset editor, which checks each
' one against pending and dispatched amounts, and InsertInward later copies the non-zero rows into
' TempDB.Dbo.Inward.
Namespace Inventory
Partial Public Class Frm_FinishGoodsInwardEntry
    Inherits System.Windows.Forms.Form

    Dim ds As New DataSet
    Dim k As Integer = 0
    Dim j As Integer = 0
    ''' <summary>
    ''' Set to 1 by FillMSF when the machine is ended; gridtxtFGNo_Leave then keeps focus on the
    ''' machine box instead of moving on.
    ''' </summary>
    Private f As Integer = 0

    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    ''' <summary>
    ''' Overlays Txtset on the current MSF cell. Cell coordinates are divided by 15 first, so a cell
    ''' at CellLeft 1500 lands 100 units right of the grid's left edge. It loads the cell text and
    ''' sends Home then Shift+End so the whole value is selected before focus moves in.
    ''' </summary>
    Private Sub SetTextBox()
        Txtset.Left = MSF.Left + MSF.CellLeft / 15
        Txtset.Top = MSF.Top + MSF.CellTop / 15
        Txtset.Height = MSF.CellHeight / 15
        Txtset.Width = MSF.CellWidth / 15
        Txtset.Visible = True
        Txtset.Text = MSF.Text
        SendKeys.Send("{Home}+{End}")
        Txtset.Focus()
    End Sub

    Private Sub Frm_FinishGoodsInwardEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' condb runs first because codegenerate, the next step but one, queries through cn
        ' straight away.
        condb()
        CenterForm(Me)
        codegenerate()
        serverDate()
        Panel2.Visible = False
        dispgrid()
        MSF1.Visible = False
        GridtxtmacNo.TextBox1.ReadOnly = True
        Gridtxtmacname.TextBox1.ReadOnly = True
        ' The prefix filter is built from the box text as it stands at load time, with single
        ' quotes doubled.
        gridtxtFGNo.DbQuery = "SELECT Series + '-' + LTRIM(STR(DocNo)) AS MacNo FROM TrnEQP WHERE EndDt is Null And Series IS NOT NULL AND DocNo IS NOT NULL  and Series like '" & gridtxtFGNo.TextBox1.Text.Replace("'", "''") & "%'"
        gridtxtFGNo.fieldnm = "Series"
        gridtxtFGNo.TabNm = "TrnEQP"
        GridtxtInwBy.DbQuery = "select empnm from MstEmp where Status= 'Y' order by empnm"
        GridtxtInwBy.fieldnm = "empnm"
        GridtxtInwBy.TabNm = "MstEmp"
        mtbdate.Text = Convert.ToString(ServerDateTime)
        UserRights()
        ' Only an admin login may change the entry date; everyone else keeps the server date
        ' placed in mtbdate above.
        If ADminlog = False Then
            mtbdate.ReadOnly = True
            dtp.Enabled = False
        Else
            mtbdate.ReadOnly = False
            dtp.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Shows one letter per granted right in LblRight. For example, Add and View only gives "AV".
    ''' Save stays enabled if either Add or Edit is granted.
    ''' </summary>
    Sub UserRights()
        Get_Right(UserCode, MDIParent1.FinishGoodsInwardEntryToolStripMenuItem.Tag, branch, 1, URights)
        Dim T As String = ""
        If URights.Add = 1 Then T = T & "A"
        If URights.Edit = 1 Then T = T & "E"
        If URights.Del = 1 Then T = T & "D"
        If URights.Fshow = 1 Then T = T & "F"
        If URights.VEIW = 1 Then T = T & "V"
        If URights.Printing = 1 Then T = T & "P"
        LblRight.Text = T

        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If URights.Edit = 0 And URights.Add = 0 Then btnsave1.Enabled = False Else btnsave1.Enabled = True
    End Sub

    ''' <summary>
    ''' Zero widths hide the helper columns. Columns 12 (item code) and 16 (YesOrNo) are still
    ''' filled by FillMSF and read by InsertInward. The visible ones are 0 serial, 2 part, 4 name, 6
    ''' required, 8 inwarded, 10 pending, 14 new inward and 15 dispatched.
    ''' </summary>
    Private Sub dispgrid()
        MSF.set_ColWidth(1, 0)
        MSF.set_ColWidth(3, 0)
        MSF.set_ColWidth(5, 0)
        MSF.set_ColWidth(7, 0)
        MSF.set_ColWidth(9, 0)
        MSF.set_ColWidth(11, 0)
        MSF.set_ColWidth(12, 0)
        MSF.set_ColWidth(13, 0)
        MSF.set_ColWidth(16, 0)
    End Sub

    ''' <summary>
    ''' Takes the highest EntNo whose value divided by 1000000 equals the branch and adds one. For
    ''' branch 3, an empty result gives "3000001", and a last entry of 3000041 gives "3000042".
    ''' </summary>
    Public Sub codegenerate()
        Try
            cmd = New SqlClient.SqlCommand("Set Transaction Isolation Level Read Uncommitted select top 1 EntNo from TrnFGIInward where EntNo/1000000='" & Convert.ToString(branch) & "' order by EntNo desc ", cn)
            cn.Close()
            cn.Open()
            ' Errors are reported below and leave txtfgicode unchanged.
            Dim lastNo As String = Convert.ToString(cmd.ExecuteScalar())
            ' Convert.ToString turns both Nothing (no row) and DBNull into "", so either case
            ' starts the branch's first number.
            If lastNo = "" Then
                txtfgicode.Text = Convert.ToString(branch) & "000001"
            Else
                txtfgicode.Text = Convert.ToString(Convert.ToInt32(lastNo) + 1)
            End If
            cn.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, MsgTitle)
        End Try
        cn.Close()
    End Sub

    Private Sub gridtxtFGNo_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtFGNo.TKeyPress
        ' Enter is character 13. Focus skips the date box when it cannot be edited, matching the
        ' admin rule set in Load.
        If Asc(e.KeyChar) = 13 Then
            If gridtxtFGNo.TextBox1.Text = "" Then
                MsgBox("Please Enter The Machine No", MsgBoxStyle.Information, MsgTitle)
                gridtxtFGNo.TextBox1.Focus()
                Exit Sub
            End If
            If mtbdate.ReadOnly Or Not mtbdate.Enabled Then
                txtchlnno.Focus()
            Else
                mtbdate.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty box is ignored. Otherwise the number must be "Series-DocNo", e.g. "AB-12" gives
    ''' Series "AB" and DocNo "12", and it must match a TrnEQP row with no EndDt before the grid is
    ''' filled.
    ''' </summary>
    Private Sub gridtxtFGNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridtxtFGNo.Leave
        Dim parts() As String
        If gridtxtFGNo.TextBox1.Text = "" Then
        Else
            ' Delete is enabled again from the user's rights whenever a machine number is entered.
            btndelete1.Enabled = IIf(URights.Del = 0, False, True)
            If gridtxtFGNo.TextBox1.Text.Contains("-") Then
                parts = gridtxtFGNo.TextBox1.Text.Split("-"c)
            Else
                MsgBox("Please Enter Proper Machine No.", MsgBoxStyle.OkOnly)
                gridtxtFGNo.TextBox1.Focus()
                Exit Sub
            End If
            sql = "SELECT Series + '-' + LTRIM(STR(DocNo)) AS MacNo FROM TrnEQP WHERE EndDt is Null And Series IS NOT NULL AND DocNo IS NOT NULL  and Series = @Series and docno = @DocNo"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@Series", parts(0).ToString())
            cmd.Parameters.AddWithValue("@DocNo", parts(1).ToString())
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If Not dr.HasRows Then
                MsgBox("Please Enter Valid Machine No", MsgBoxStyle.Information, MsgTitle)
                gridtxtFGNo.TextBox1.Focus()
                Exit Sub
            End If
            cn.Close()
            FillMSF()
            ' If FillMSF cleared the box because the machine is ended, the user stays on it to
            ' choose another number.
            If f = 1 Then
                gridtxtFGNo.TextBox1.Focus()
            Else
                If mtbdate.ReadOnly Or Not mtbdate.Enabled Then
                    txtchlnno.Focus()
                Else
                    mtbdate.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid for the machine in gridtxtFGNo. It resets f to 0 first so that only an
    ''' ended machine in this call leaves it at 1.
    ''' </summary>
    Private Sub FillMSF()
        f = 0
        Dim parts() As String
        Dim found As Boolean
        If gridtxtFGNo.TextBox1.Text.Contains("-") Then
            parts = gridtxtFGNo.TextBox1.Text.Split("-"c)
        Else
            MsgBox("Please Enter Proper Machine No.", MsgBoxStyle.OkOnly)
            gridtxtFGNo.TextBox1.Focus()
            Exit Sub
        End If
        sql = "SELECT EndDt FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.Series = @Series AND TrnEQP.DocNo = @DocNo And Enddt is not null"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Series", parts(0).ToString())
        cmd.Parameters.AddWithValue("@DocNo", parts(1).ToString())
        dr = cmd.ExecuteReader()
        ' Any row here means the machine has an EndDt, so no further inward is allowed and the box
        ' is cleared.
        If dr.Read() Then
            MsgBox(gridtxtFGNo.TextBox1.Text & " is Ended, So You Can't More Inward Item", MsgBoxStyle.Information, MsgTitle)
            f = 1
            gridtxtFGNo.TextBox1.Text = ""
            gridtxtFGNo.gridvis()
            gridtxtFGNo.TextBox1.Focus()
        Else
            cn.Close()
            sql = "SELECT TrnEQP.EQPNo, MstItm.ItemNmE AS EQPNm, TrnEQP.Qty FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.Series = @Series AND TrnEQP.DocNo = @DocNo"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@Series", parts(0).ToString())
            cmd.Parameters.AddWithValue("@DocNo", parts(1).ToString())
            dr = cmd.ExecuteReader()
            If dr.Read() Then
                GridtxtmacNo.TextBox1.Text = dr.GetString(0)
                Gridtxtmacname.TextBox1.Text = dr.GetString(1)
                txtqty.Text = CStr(dr.GetDouble(2))
            End If
            cn.Close()

            ' FGInward is emptied and refilled on each call. Row types are tagged in Data: PAK for
            ' required parts, INW for earlier confirmed inwards, DSP for dispatched totals per
            ' item.
            sql = "Delete from Tempdb.dbo.FGInward"
            cn1.Execute(sql)
            sql = "Insert Into Tempdb.dbo.FGInward(PartNo,FGNM,ReqQty,Data,FGCODE,YesORNo)SELECT TrnEQPL.PartNo, MstItm.ItemNmE AS FinishGoodsName, TrnEQPL.UQty, 'PAK' AS Data, MstItm.CdItem, TrnEQPL.YESORNO FROM TrnEQP INNER JOIN TrnEQPL ON TrnEQP.EntNo = TrnEQPL.EntNo INNER JOIN MstItm ON TrnEQPL.PartNo = MstItm.ItemNo WHERE TrnEQP.Series = '" & parts(0).ToString().Replace("'", "''") & "' AND TrnEQP.DocNo = '" & parts(1).ToString().Replace("'", "''") & "' AND TrnEQPL.Data = 'PAK'"
            cn1.Execute(sql)
            sql = "Insert Into Tempdb.dbo.FGInward(PartNo,FGNM,InwQty,Data,FGCODE)SELECT MstItm.ItemNo, MstItm.ItemNmE, TrnFGIInwardL.InwQty, 'INW' AS Data, MstItm.CdItem FROM TrnFGIInwardL INNER JOIN TrnFGIInward ON TrnFGIInwardL.EntNo = TrnFGIInward.Entno INNER JOIN TrnEQP ON TrnFGIInward.EQPNo = TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) INNER JOIN MstItm ON TrnFGIInwardL.CdItem = MstItm.CdItem WHERE TrnFGIInward.IsEditDel = 'C' AND TrnEQP.Series = '" & parts(0).ToString().Replace("'", "''") & "' AND TrnEQP.DocNo = '" & parts(1).ToString().Replace("'", "''") & "'"
            cn1.Execute(sql)
            sql = "Insert Into Tempdb.dbo.FGInward(PartNo,FGNM,DispQty,Data,FGCODE)  select MstItm.ItemNo,MstItm.ItemNme,SUM(TrnPhysicalDispatchl.Qty) As DispQty, 'DSP' As Data,MstItm.CdItem  From TrnPhysicalDispatchl,TrnPhysicalDispatch,MstItm  Where TrnPhysicalDispatchl.Entno=TrnPhysicalDispatch.Entno  and TrnPhysicalDispatchl.CdItem=MstItm.CdItem  and MstItm.Data='ITM'  and TrnPhysicalDispatch.IsEditDel='C'  and TrnPhysicalDispatch.DispatchNo = '" & gridtxtFGNo.TextBox1.Text.Replace("'", "''") & "' Group By MstItm.ItemNo,MstItm.ItemNme,MstItm.CdItem "
            cn1.Execute(sql)
            ' Adds quantities issued to this machine (entries marked C or P, type MACH, this
            ' branch) into InwQty of the PAK rows. Items are matched by name, and a missing sum
            ' adds 0.
            sql = "Update tempdb.dbo.FGInward Set Tempdb.dbo.FGInward.InwQty = isnull(InwQty,0) + (select abc = CASE WHEN  sum(TrnSubIssueL.PQty)IS NOT NULL THEN sum(TrnSubIssueL.PQty) Else 0 End from TrnSubIssueL, TrnIssue ,Mstitm where (TrnIssue.IsEditDel = 'C' or TrnIssue.IsEditDel = 'P') And MstItm.Data = 'ITM' and  TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem AND Mstitm.ItemNme = tempdb.dbo.FGInward.FGNM And TrnIssue.IssueTyp='MACH' and TrnIssue.BranchNo='" & branchno.ToString() & "' and tempdb.dbo.FGInward.Data='PAK' and TrnIssue.MachineId = '" & gridtxtFGNo.TextBox1.Text.Replace("'", "''") & "')"
            cn1.Execute(sql)

            sql = "SELECT * FROM Tempdb.dbo.FGInward WHERE Data = 'INW'"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            dr = cmd.ExecuteReader()
            ' Each INW row takes the YesOrNo of the PAK row with the same name. The value in the
            ' row's third column is matched against FGNM, so the grouping below can merge the
            ' rows.
            While dr.Read()
                sql = "Update Tempdb.dbo.FGInward set YesorNo = (select YesOrNo from Tempdb.dbo.FGInward where FGNM='" & dr.GetString(2).Replace("'", "''") & "' and Data='PAK') where FGNM='" & dr.GetString(2).Replace("'", "''") & "' "
                cn1.Execute(sql)
            End While

            ' A null ReqQty or InwQty makes PendQty null here; the following updates turn all
            ' remaining nulls into 0.
            sql = "Update Tempdb.Dbo.FGInward set pendqty=  ReqQty - InwQty"
            cn1.Execute(sql)
            sql = " update Tempdb.Dbo.FGInward set ReqQty =0 where ReqQty is Null "
            cn1.Execute(sql)
            sql = " update Tempdb.Dbo.FGInward set InwQty =0 where InwQty is Null "
            cn1.Execute(sql)
            sql = " update Tempdb.Dbo.FGInward set PendQty =0 where PendQty is Null "
            cn1.Execute(sql)
            sql = " update Tempdb.Dbo.FGInward set DispQty =0 where DispQty is Null "
            cn1.Execute(sql)
            ' Dispatch rows are kept only for parts that also appear as PAK rows.
            sql = "Delete From Tempdb.Dbo.FGInward Where Data = 'DSP' and PartNo Not In (Select PartNo From Tempdb.Dbo.FGInward Where Data='PAK')"
            cn1.Execute(sql)

            ' Rows are grouped per part, name, code and YesOrNo, and groups whose required total
            ' is 0 are dropped. For example, PAK 10 required, INW 4 and DSP 3 give required 10,
            ' inwarded 4, pending 6, dispatched 3.
            sql = "SELECT PartNo, FGNM, SUM(ReqQty) AS ReqQty, SUM(InwQty) AS InwQty, ISNULL(SUM(ReqQty) - SUM(InwQty),0) AS Pendqty, FGCODE,YESORNO,Sum(DispQty) As DispQty FROM Tempdb.Dbo.FGInward GROUP BY PartNo, FGNM, FGCODE,YESORNO  Having Sum(ReqQty)<>0"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            dr = cmd.ExecuteReader()
            ' Setting Rows to 1 and then 2 clears the grid to one blank data row. Each match adds
            ' a row, so one empty row always trails the data.
            MSF.Rows = 1
            MSF.Rows = 2
            MSF.Row = 1
            found = False
            While dr.Read()
                ' Parts whose pending quantity is 0 are skipped, so nothing fully inwarded is
                ' shown.
                If Val(dr("PendQty").ToString()) <> 0 Then
                    MSF.set_TextMatrix(MSF.Row, 0, CStr(MSF.Row))
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then MSF.set_TextMatrix(MSF.Row, 2, dr.GetString(0))
                    If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then MSF.set_TextMatrix(MSF.Row, 4, dr.GetString(1))
                    If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then MSF.set_TextMatrix(MSF.Row, 6, CStr(dr.GetDouble(2)))
                    If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then MSF.set_TextMatrix(MSF.Row, 8, CStr(dr.GetDouble(3)))
                    If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then MSF.set_TextMatrix(MSF.Row, 10, CStr(dr.GetDouble(4)))
                    If Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) Then MSF.set_TextMatrix(MSF.Row, 15, CStr(dr.GetDouble(7)))
                    If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then MSF.set_TextMatrix(MSF.Row, 12, CStr(dr.GetInt64(5)))
                    If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then MSF.set_TextMatrix(MSF.Row, 16, dr.GetString(6))
                    MSF.Rows = MSF.Rows + 1
                    MSF.Row = MSF.Row + 1
                    found = True
                End If
            End While
            cn.Close()
            ' The message appears when no part has a non-zero pending quantity.
            If found Then
            Else
                MsgBox("No Any Pending To Inward For This Machine No", MsgBoxStyle.Information, MsgTitle)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Paints every cell white and then the current row yellow. The loop sets Col to i - 1, so
    ''' columns 0 to Cols - 1 are all covered. The column returns to 14, the only editable column.
    ''' </summary>
    Private Sub Txtset_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtset.Enter
        Dim i, n As Integer
        Dim curRow As Integer = MSF.Row
        For n = 0 To MSF.Rows - 1
            For i = 0 To MSF.Cols
                MSF.Row = n
                If i = 0 Then MSF.Col = i Else MSF.Col = i - 1
                MSF.CellBackColor = Color.White
            Next
        Next
        MSF.Row = curRow
        For n = 0 To MSF.Cols
            If n = 0 Then MSF.Col = n Else MSF.Col = n - 1
            MSF.CellBackColor = Color.Yellow
        Next
        MSF.Col = 14
    End Sub

    Private Sub Txtset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txtset.KeyPress
        ' Every key passes through onlynumber before it is handled.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), Txtset))
        Dim i As Integer
        Dim balance As Double
        If Asc(e.KeyChar) = 13 Then
            MSF.Text = Txtset.Text
            If MSF.Col = 14 Then
                ' The new quantity may not exceed the pending quantity in column 10, e.g. pending
                ' 6 rejects 7.
                If Val(MSF.get_TextMatrix(MSF.Row, 14)) > Val(MSF.get_TextMatrix(MSF.Row, 10)) Then
                    MsgBox("Please Enter Inward Qty. Is Less Then The Pending Qty.", MsgBoxStyle.Information, MsgTitle)
                    MSF.Row = MSF.Row
                    MSF.Col = 14
                    SetTextBox()
                    Exit Sub
                End If
                ' Balance is dispatched (column 15) minus earlier inward (column 8). With 7
                ' dispatched and 4 inwarded, any value below 3 is rejected.
                balance = Val(MSF.get_TextMatrix(MSF.Row, 15)) - Val(MSF.get_TextMatrix(MSF.Row, 8))
                If Val(MSF.get_TextMatrix(MSF.Row, 14)) < balance Then
                    MsgBox("Goods Dispatched ! ! , Can't Decrease Inward Qty. Than Dispatched Qty." & balance.ToString(), MsgBoxStyle.Information, MsgTitle)
                    MSF.Row = MSF.Row
                    MSF.Col = 14
                    SetTextBox()
                    Exit Sub
                End If
                ' Rows - 2 is the last data row because of the trailing blank row. From there
                ' focus moves to the inward-by box instead of another row.
                If MSF.Row = MSF.Rows - 2 Then
                    For i = 0 To MSF.Cols
                        If i = 0 Then MSF.Col = i Else MSF.Col = i - 1
                        MSF.CellBackColor = Color.White
                    Next
                    GridtxtInwBy.TextBox1.Focus()
                Else
                    ' Moves the editor down one row and shifts the yellow highlight to it,
                    ' whitening the row above.
                    MSF.Row = MSF.Row + 1
                    SetTextBox()
                    For i = 0 To MSF.Cols
                        If i = 0 Then MSF.Col = i Else MSF.Col = i - 1
                        MSF.CellBackColor = Color.Yellow
                        MSF.Row = MSF.Row - 1
                        MSF.CellBackColor = Color.White
                        MSF.Row = MSF.Row + 1
                    Next
                    MSF.Col = 14
                End If
            End If
        End If
    End Sub

    Private Sub Txtset_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtset.Leave
        Txtset.Visible = False
    End Sub

    ''' <summary>
    ''' Replaces the contents of TempDB.Dbo.Inward with one PAK row per grid row whose new quantity
    ''' is not 0. The trailing blank row reads as 0 and is skipped.
    ''' </summary>
    Private Sub InsertInward()
        sql = "Delete From TempDB.Dbo.Inward"
        cn1.Execute(sql)
        Dim i As Integer
        For i = 1 To MSF.Rows - 1
            If Val(MSF.get_TextMatrix(i, 14)) <> 0 Then
                sql = "insert into TempDB.Dbo.Inward(PartNo,FGNM,ReqQty,InwQty,PendQty,FGCODE,NewInwQty,YesORNo,data) values('" & MSF.get_TextMatrix(i, 2).Replace("'", "''") & "','" & MSF.get_TextMatrix(i, 4).Replace("'", "''") & "','" & MSF.get_TextMatrix(i, 6).Replace("'", "''") & "','" & MSF.get_TextMatrix(i, 8).Replace("'", "''") & "','" & MSF.get_TextMatrix(i, 10).Replace("'", "''") & "','" & MSF.get_TextMatrix(i, 12).Replace("'", "''") & "','" & MSF.get_TextMatrix(i, 14).Replace("'", "''") & "','" & MSF.get_TextMatrix(i, 16).Replace("'", "''") & "','PAK' )"
                cn1.Execute(sql)
            End If
        Next
    End Sub

    Private Sub mtbdate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbdate.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' A trimmed text of only "/  /" means the masked box was left empty, so the server
            ' date is put back.
            If mtbdate.Text.Trim() = "/  /" Then mtbdate.Text = Convert.ToString(ServerDateTime)
            txtchlnno.Focus()
        End If
    End Sub

    Private Sub txtchlnno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtchlnno.KeyPress
        If Asc(e.KeyChar) = 13 Then txtpackno.Focus()
    End Sub

    Private Sub txtpackno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpackno.KeyPress
        ' Enter here starts quantity entry at the first data row in column 14.
        If Asc(e.KeyChar) = 13 Then
            MSF.Row = 1
            MSF.Col = 14
            SetTextBox()
        End If
    End Sub

    Private Sub Frm_FinishGoodsInwardEntry_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
End Class
End Namespace
