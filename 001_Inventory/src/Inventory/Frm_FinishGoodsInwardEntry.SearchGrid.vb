' Handles the search side of the finish-goods inward entry form. It toggles the search filters,
' and when a row of the search grid MSF2 is picked by double-click or Enter, it loads that inward
' entry in edit mode. Loading runs builddata, which fills the header fields, then FillMSF1, which
' rebuilds a scratch table in tempdb through the ADO connection cn1 and aggregates it into the
' line grid MSF, then reads the audit user and host into the caption. The form-level qty taken
' from the picked row must be set before FillMSF1 runs, because it feeds the @Qty parameter. Both
' connections are shared form state, and each query closes cn before reopening it.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_FinishGoodsInwardEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns from the search panel to the entry panel, restoring the title, mode label and
    ''' remarks that were hidden while searching.
    ''' </summary>
    Private Sub btnclose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose1.Click
        Panel1.Visible = True
        Panel2.Visible = False
        lbltitle.Visible = True
        lblmode.Visible = True
        lblsearch.Visible = False
        txtremarks.Show()
        lblremarks.Show()
    End Sub

    ''' <summary>
    ''' Splits accountye on spaces and treats its first and sixth tokens as the period start and
    ''' end, so it must hold at least six parts or varrys(5) throws. If the server date falls inside
    ''' that span, the range runs from day 01 of sermon/seryear up to the server date. Otherwise it
    ''' falls back to the whole span.
    ''' </summary>
    Sub SetFromToDate()
        Dim servdate As String
        Dim formatdate As String
        formatdate = "dd/mm/yyyy"
        ' In VB6.Format, mm means month here because it does not follow an hour token, so servdate
        ' comes out as day/month/year.
        servdate = VB6.Format(ServerDateTime, formatdate)
        Dim varrys() As String = accountye.Split(" ")
        If Not (CDate(servdate) < CDate(varrys(0)) OrElse CDate(servdate) > CDate(varrys(5))) Then
            dtpfrom.Text = "01" & "/" & sermon & "/" & seryear
            dtpto.Text = servdate

        Else
            dtpfrom.Text = varrys(0)
            dtpto.Text = varrys(5)

        End If
    End Sub

    ''' <summary>
    ''' Checking enables the EQP number lookup and focuses it. Unchecking clears its text and
    ''' disables it.
    ''' </summary>
    Private Sub chkEQPNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEQPNo.Click
        If chkEQPNo.Checked = True Then
            Gridtxtsrcheqpno.Enabled = True
            Gridtxtsrcheqpno.Focus()
        Else
            Gridtxtsrcheqpno.TextBox1.Text = ""
            Gridtxtsrcheqpno.gridvis()
            Gridtxtsrcheqpno.Enabled = False
        End If
    End Sub

    Private Sub chkchallanno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkchallanno.Click
        If chkchallanno.Checked = True Then
            txtsrchchallanno.Enabled = True
            txtsrchchallanno.Focus()
        Else
            txtsrchchallanno.Text = ""
            txtsrchchallanno.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The inward date range controls are enabled or disabled together with the check box, and
    ''' their values are kept while disabled.
    ''' </summary>
    Private Sub chkinwdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkinwdate.Click
        If chkinwdate.Checked = True Then
            lblfrom.Enabled = True
            dtpfrom.Enabled = True
            lblto.Enabled = True
            dtpto.Enabled = True
            dtpfrom.Focus()
        Else
            lblfrom.Enabled = False
            dtpfrom.Enabled = False
            lblto.Enabled = False
            dtpto.Enabled = False
        End If
    End Sub

    Private Sub MSF2_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF2.DblClick
        oldcode = MSF2.TextMatrix(MSF2.Row, 8)
        If MSF2.TextMatrix(MSF2.Row, 6) = "" Then qty = 0 Else qty = MSF2.TextMatrix(MSF2.Row, 6)
        If MSF2.TextMatrix(MSF2.Row, 8) <> "" Then
            builddata(MSF2.TextMatrix(MSF2.Row, 8))
        Else
            Exit Sub

        End If

        txtremarks.Visible = True
        lblremarks.Visible = True
    End Sub

    ''' <summary>
    ''' Enter (key code 13) performs the same load as a double-click. The remarks controls are shown
    ''' by builddata itself.
    ''' </summary>
    Private Sub MSF2_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF2.KeyPressEvent
        If e.keyAscii = 13 Then
            oldcode = MSF2.TextMatrix(MSF2.Row, 8)
            If MSF2.TextMatrix(MSF2.Row, 6) = "" Then qty = 0 Else qty = MSF2.TextMatrix(MSF2.Row, 6)
            If MSF2.TextMatrix(MSF2.Row, 8) <> "" Then
                builddata(MSF2.TextMatrix(MSF2.Row, 8))
            Else
                Exit Sub

            End If
        End If
    End Sub
    ''' <summary>
    ''' The entry number arrives as grid text and, with Option Strict Off, is converted to Integer
    ''' at the call, so a non-numeric cell raises a conversion error.
    ''' </summary>
    Private Sub builddata(ByVal entno1 As Integer)
        Panel2.Visible = False
        lbltitle.Visible = True
        lblmode.Visible = True
        lblsearch.Visible = False
        txtremarks.Show()
        lblremarks.Show()
        lblmode.Text = "EDIT MODE"
        ' This check always passes straight after the assignment, so the FG number, machine, date
        ' and challan fields are locked whenever an entry is loaded.
        If lblmode.Text = "EDIT MODE" Then
            gridtxtFGNo.Enabled = False
            GridtxtmacNo.Enabled = False
            Gridtxtmacname.Enabled = False
            mtbdate.Enabled = False
            txtchlnno.Enabled = False

        End If
        ' Joins the inward entry to its EQP document by rebuilding the text key Series-DocNo with
        ' LTRIM(STR()), so EQPNo must be stored in exactly that form for the row to be found.
        sql = "SELECT TrnFGIInward.Entno, TrnFGIInward.EQPNo, TrnFGIInward.InwDate, TrnFGIInward.ChallanNo, TrnFGIInward.PackingNo, MstEmp.empnm, MstItm.ItemNo, MstItm.ItemNmE, TrnEQP.Qty, TrnFGIInward.remarks FROM TrnFGIInward INNER JOIN TrnEQP ON TrnFGIInward.EQPNo = TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem INNER JOIN MstEmp ON TrnFGIInward.InwBy = MstEmp.empid WHERE TrnFGIInward.Entno = '" & entno1.ToString & "'"
        cmd = New Data.SqlClient.SqlCommand(sql, cn)
        ' Closing first lets Open succeed even if an earlier reader left the shared connection
        ' open.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' Each column is copied only when it is neither DBNull nor a single space. If no row
            ' comes back, every field keeps its previous value.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then txtfgicode.Text = dr.GetInt64(0)
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then gridtxtFGNo.TextBox1.Text = dr.GetString(1)
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then mtbdate.Text = dr.GetDateTime(2).Date
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then txtchlnno.Text = dr.GetString(3)
            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then txtpackno.Text = dr.GetString(4)
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then GridtxtInwBy.TextBox1.Text = dr.GetString(5)
            If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then GridtxtmacNo.TextBox1.Text = dr.GetString(6)
            If Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) Then Gridtxtmacname.TextBox1.Text = dr.GetString(7)
            If Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) Then txtqty.Text = dr.GetDouble(8)
            If Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) Then txtremarks.Text = dr.GetString(9)

        End If
        cn.Close()

        ' FillMSF1 reads gridtxtFGNo, so it must run after the header row has filled it.
        FillMSF1()
        ' Fetches the user, timestamp and host recorded on the entry. A missing user or host shows
        ' as NONE, and all three are appended to the caption after fixed spacing.
        sql = "SELECT MstAddUser.UserNm,  TrnFGIInward.UserDt, MstHost.HostNm FROM TrnFGIInward LEFT OUTER JOIN MstHost ON TrnFGIInward.Host = MstHost.Id LEFT OUTER JOIN MstAddUser ON TrnFGIInward.CdUser = MstAddUser.CdUser WHERE TrnFGIInward.EntNo = '" & entno1.ToString & "'"
        cmd = New Data.SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then

            Me.Text = "FinishGoodsInwardEntry"
            If IsDBNull(dr.GetValue(0)) = False Then
                username = dr.GetString(0)
            Else
                username = "NONE"
            End If
            If IsDBNull(dr.GetValue(2)) = False Then
                hostname = dr.GetString(2)
            Else
                hostname = "NONE"
            End If
            Text = Text & Space(10) & username & Space(5) & dr.GetDateTime(1) & Space(5) & hostname
        End If
        cn.Close()
        GridtxtInwBy.gridvis()
        ' Positions the line grid on its first data row and on new-inward column 14 before
        ' SetTextBox runs.
        MSF.Row = 1
        MSF.Col = 14
        SetTextBox()
    End Sub

    Private Sub FillMSF1()
        Dim str11, strj11() As String
        str11 = Trim(gridtxtFGNo.TextBox1.Text)
        Dim PPQty, PECN, PendQty, powercheck As Double
        Dim ii As Integer
        Dim pendcolor As Boolean
        Dim variance As Double
        ' The FG number is split as Series-DocNo. Text without a hyphen leaves strj11(1) missing,
        ' and the parameter lines then throw.
        strj11 = str11.Split("-")
        sql = "SELECT TrnEQP.EQPNo, MstItm.ItemNmE AS EQPNm, TrnEQP.Qty FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.Series = @Series AND TrnEQP.DocNo = @DocNo"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Series", Trim(strj11(0).ToString()))
        cmd.Parameters.AddWithValue("@DocNo", Trim(strj11(1).ToString()))
        dr = cmd.ExecuteReader
        ' Refreshes machine number, name and quantity from the EQP document itself, replacing the
        ' values builddata read.
        If dr.Read Then
            GridtxtmacNo.TextBox1.Text = dr.GetString(0)
            Gridtxtmacname.TextBox1.Text = dr.GetString(1)
            txtqty.Text = dr.GetDouble(2)
        End If
        cn.Close()

        ' The scratch table is emptied first, then filled with rows tagged by Data. PAK rows hold
        ' the parts the EQP document requires, INW rows hold the lines of every inward entry
        ' marked IsEditDel 'C' against the same document, and DSP rows hold dispatched quantity
        ' per item.
        sql = "Delete from Tempdb.dbo.FGInward"
        cn1.Execute(sql)
        sql = "Insert Into Tempdb.dbo.FGInward(PartNo,FGNM,ReqQty,Data,FGCODE,YesORNo)" & "SELECT TrnEQPL.PartNo, MstItm.ItemNmE AS FinishGoodsName, TrnEQPL.UQty, 'PAK' AS Data, MstItm.CdItem, TrnEQPL.YESORNO " & "FROM TrnEQP INNER JOIN TrnEQPL ON TrnEQP.EntNo = TrnEQPL.EntNo INNER JOIN MstItm ON TrnEQPL.PartNo = MstItm.ItemNo WHERE TrnEQP.Series = ? AND TrnEQP.DocNo = ? AND TrnEQPL.Data = 'PAK'"
        ExecuteCn1(sql, Trim(strj11(0).ToString()), Trim(strj11(1).ToString()))

        sql = "Insert Into Tempdb.dbo.FGInward(PartNo,FGNM,InwQty,Data,FGCODE,CurInwQty,FGIEntNo)" & "SELECT MstItm.ItemNo, MstItm.ItemNmE AS FinishGoodsName, TrnFGIInwardL.InwQty, 'INW' AS Data, MstItm.CdItem,TrnFGIInwardL.InwQty,TrnFGIInward.Entno FROM TrnFGIInwardL INNER JOIN TrnFGIInward ON TrnFGIInwardL.EntNo = TrnFGIInward.Entno INNER JOIN TrnEQP ON TrnFGIInward.EQPNo = TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) INNER JOIN MstItm ON TrnFGIInwardL.CdItem = MstItm.CdItem WHERE TrnFGIInward.IsEditDel = 'C' AND TrnEQP.Series = ? AND TrnEQP.DocNo = ?"
        ExecuteCn1(sql, Trim(strj11(0).ToString()), Trim(strj11(1).ToString()))


        ' Sums dispatched quantity per item for the dispatch number equal to the full FG number
        ' text, counting only items already present as PAK rows. This insert therefore has to
        ' follow the PAK insert.
        sql = $"INSERT INTO tempdb.dbo.fginward(PartNo, FGNM, FGCODE, DispQty, Data) " _
            & "SELECT MstItm.ItemNo AS PartNo, MstItm.ItemNmE AS FgNm, MstItm.CdItem AS FgCode, SUM(TrnPhysicalDispatchL.Qty) AS DispQty, 'DSP' AS Data " _
            & " FROM TrnPhysicalDispatchL INNER JOIN TrnPhysicalDispatch ON TrnPhysicalDispatchL.EntNo = TrnPhysicalDispatch.EntNo " _
            & " INNER Join MstItm ON TrnPhysicalDispatchL.CdItem = MstItm.CdItem " _
            & " WHERE (MstItm.ItemNo IN " _
            & " (SELECT PartNo FROM tempdb.dbo.fginward " _
            & " WHERE data = 'PAK')) AND (TrnPhysicalDispatch.IsEditDel = 'c') AND (TrnPhysicalDispatch.DispatchNo = ?) GROUP BY MstItm.ItemNo, MstItm.ItemNmE, MstItm.CdItem"
        ExecuteCn1(sql, gridtxtFGNo.TextBox1.Text)


        sql = "SELECT * FROM Tempdb.dbo.FGInward WHERE Data = 'INW'"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader

        ' For each INW row, the YesOrNo flag is copied from the PAK row with the same name taken
        ' from column 2. The updates go through cn1 while this reader stays open on cn.
        While dr.Read
            sql = "Update Tempdb.dbo.FGInward set YesorNo = (select YesOrNo from Tempdb.dbo.FGInward where FGNM=? and Data='PAK') where FGNM=?"
            ExecuteCn1(sql, dr.GetString(2), dr.GetString(2))
        End While


        ' Each row type fills only some quantity columns. Zeroing the nulls makes the sums and
        ' differences in the aggregate below come out as numbers.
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

        ' Groups the tagged rows per item and flag, and drops groups with no required quantity.
        ' For example, ReqQty 10, total inward 7 and @Qty 3 give InwQty 4 (inward by other
        ' entries), PendingQty 6 and NewInwQty 3. With no inward at all, InwQty and NewInwQty are
        ' 0 and PendingQty equals ReqQty.
        sql = "SELECT PartNo, FGNM, SUM(ReqQty) AS ReqQty, SUM(InwQty) AS xInwQty, SUM(ReqQty) - SUM(InwQty) AS Pendqty, FGCODE, YesORNo, " _
                & " CASE WHEN SUM(InwQty) = 0 THEN 0 ELSE (SUM(InwQty) - @Qty) END AS InwQty, " _
                & " SUM(ReqQty) - SUM(InwQty) + CASE WHEN SUM(InwQty) = 0 THEN 0 ELSE (@Qty) END AS PendingQty, " _
                & " CASE WHEN SUM(InwQty) = 0 THEN 0 ELSE (@Qty) END AS NewInwQty, SUM(DispQty) AS DispQty " _
                & " FROM tempdb.dbo.FGInward " _
                & " GROUP BY PartNo, FGNM, FGCODE, YesORNo Having Sum(ReqQty)<>0"

        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Qty", Val(qty))
        dr = cmd.ExecuteReader

        ' Resetting to one row and then two clears the old lines and leaves one blank data row.
        ' Each read fills the current row and appends another, so the grid ends with one empty
        ' row.
        MSF.Rows = 1
        MSF.Rows = 2
        Do While dr.Read
            ' Grid columns: 0 serial, 2 part no, 4 name, 6 required, 8 inward by others, 10
            ' pending, 12 item code, 14 new inward, 15 dispatched, 16 YesORNo.
            MSF.TextMatrix(MSF.Row, 0) = MSF.Row
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then MSF.TextMatrix(MSF.Row, 2) = dr.GetString(0)
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then MSF.TextMatrix(MSF.Row, 4) = dr.GetString(1)
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then MSF.TextMatrix(MSF.Row, 6) = dr.GetDouble(2)
            If Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) Then MSF.TextMatrix(MSF.Row, 8) = dr.GetDouble(7)
            If Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) Then MSF.TextMatrix(MSF.Row, 10) = dr.GetDouble(8)
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then MSF.TextMatrix(MSF.Row, 12) = dr.GetInt64(5)
            ' A null or zero NewInwQty is shown as 0.
            If Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) And dr.GetValue(9) <> 0 Then
                MSF.TextMatrix(MSF.Row, 14) = dr.GetValue(9).ToString
            Else
                MSF.TextMatrix(MSF.Row, 14) = 0
            End If
            If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then MSF.TextMatrix(MSF.Row, 16) = dr.GetString(6)

            If Convert.ToString(dr.Item("DispQty")) <> " " And Not IsDBNull(dr.Item("DispQty")) Then MSF.TextMatrix(MSF.Row, 15) = dr.Item("DispQty")
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
        Loop
        cn.Close()


        pendcolor = True
        ' Delete starts from the user's delete right and can only be switched off further down.
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)

        ' Overlays the saved lines of this entry onto grid rows by item code in column 12. Only
        ' the first matching row is changed, and the loop stops before the trailing blank row.
        sql = "select CdItem,InwQty from TrnFGIInwardL where EntNo=@EntNo"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", txtfgicode.Text)
        dr = cmd.ExecuteReader

        While dr.Read
            For ii = 1 To MSF.Rows - 2
                If MSF.TextMatrix(ii, 12) = dr.GetInt64(0) Then
                    ' Example: column 8 at 4 and a saved line of 2 leave 2 in column 8. With
                    ' required 10, column 10 becomes 8, and column 14 shows the saved 2. If column
                    ' 15 holds 3, then 2 - 3 is negative and delete is disabled.
                    powercheck = Val(MSF.TextMatrix(ii, 8)) - dr.GetValue(1)
                    variance = Val(MSF.TextMatrix(ii, 6)) - powercheck
                    MSF.TextMatrix(ii, 14) = dr.GetDouble(1)
                    MSF.TextMatrix(ii, 8) = powercheck.ToString
                    MSF.TextMatrix(ii, 10) = variance.ToString
                    PPQty = Val(MSF.TextMatrix(ii, 8))
                    PECN = Val(MSF.TextMatrix(ii, 15))
                    PendQty = PPQty - PECN
                    If PendQty < 0 Then pendcolor = False
                    Exit For
                End If
            Next
        End While

        If pendcolor = False Then btndelete1.Enabled = False

    End Sub

    ''' <summary>
    ''' Runs a statement on cn1, binding values in order to its positional ? markers. Each value
    ''' goes as a wide-string input, with Nothing turned into an empty string and a size of at least
    ''' 1 so an empty value still has a valid length. Numeric columns such as DocNo receive text
    ''' that the server converts.
    ''' </summary>
    Private Sub ExecuteCn1(ByVal commandText As String, ByVal ParamArray values() As String)
        Dim adoCmd As New ADODB.Command
        adoCmd.ActiveConnection = cn1
        adoCmd.CommandText = commandText
        For Each value As String In values
            value = If(value, "")
            adoCmd.Parameters.Append(adoCmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(value)), value))
        Next
        adoCmd.Execute()
    End Sub


    ''' <summary>
    ''' Enter in the remarks box moves focus to the save button.
    ''' </summary>
    Private Sub txtremarks_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtremarks.KeyPress
        If Asc(e.KeyChar) = 13 Then
            btnsave1.Focus()
        End If
    End Sub
End Class
End Namespace
