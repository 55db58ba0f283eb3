' Saves a manufacturing equipment entry and rebuilds a list of required versus issued items.
' InsertProc writes one TrnEQP header and then the TrnEQPL lines from the MSF2, MSF3 and MSF4
' grids, plus TrnEQPMfg rows when Soft_Type is "ACC". All of these writes go through CmdCommit
' inside one transaction on ConCommit, while the item-name lookups run separately through cn. An
' MSF2, MSF3 or MSF4 row whose item name does not resolve stops the save before Trans.Commit, so
' the entry is kept only when every such row resolves. fillitemlt1 empties TempDB.dbo.ME_ItemList
' and refills it from MSF3, from the equipment's DI lines and, for an entry that is already saved,
' from its issue lines, then runs a grouped total over the list.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility
#Region " Export To Excel "
Imports Microsoft.Office.Interop
#End Region
Namespace Inventory
Partial Public Class Frm_ManufacturingEquipmentEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs an equipment name. Follows the same steps as fillitemlt, but zeroes NULL quantities
    ''' only in the branch for a saved entry and keeps only groups whose total requirement is not
    ''' zero.
    ''' </summary>
    Public Sub fillitemlt1()

        Dim i As Integer = 0
        Dim s As String

        If Gridtxtequipmentname.TextBox1.Text = "" Then
            MsgBox("Please Enter The EquipmentName !!", MsgBoxStyle.OkOnly, MsgTitle)
            Gridtxtequipmentname.TextBox1.Focus()
            Exit Sub
        End If
        ' Looks up the saved entry with this series and document number and builds s as
        ' Series-DocNo, the text matched against TrnIssue.MachineId. With no match s is empty and
        ' the issue rows are skipped later.
        sql = "SELECT TrnEQP.Qty, MstItm.ItemNmE,TrnEQP.Series,TrnEQP.DOCNo FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE Series = @Series AND DocNo = @DocNo"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@DocNo", txtdocno.Text)
        dr = cmd.ExecuteReader
        If dr.Read Then
            s = dr.GetString(2) & "-" & dr.GetInt64(3).ToString
        Else
            s = ""
        End If
        cn.Close()
        ' GetMachineCode gives the value matched against MstEQPL.CdItem when the DI lines are
        ' selected.
        Dim machcode As Integer = GetMachineCode(Gridtxtequipmentname.TextBox1.Text)
        ' The list is cleared first so each run holds only rows for this entry.
        sql = "Delete from TempDB.dbo.ME_ItemList"
        cn1.Execute(sql)
        ' Rows 1 to Rows-2 skip header row 0 and the trailing empty row that the fill routines
        ' leave. For example, Rows = 5 covers data rows 1 to 3.
        For i = 1 To MSF3.Rows - 2
            ' A "NO" in column 12 expands the packing item into its MstFGIL components as RMI
            ' rows, each MstFGIL.Qty times the row quantity in column 5: 2 per unit at quantity 5
            ' gives Req_Qty 10. Str(Val()) turns non-numeric text into 0, so such rows get Req_Qty
            ' 0.
            If MSF3.TextMatrix(i, 12) = "NO" Then
                sql = "insert into TempDB.dbo.ME_ItemList(GroupId,GroupNmE,Unit,Req_Qty,Data) " & _
                "SELECT MstFGIL.CdItem, MstItm_1.ItemNmE, MstGen.Name As Unit, MstFGIL.Qty * " & Str(Val(MSF3.TextMatrix(i, 5))) & " ,'RMI' As Data " & _
                  "FROM MstFGIL INNER JOIN MstItm ON MstFGIL.FGICode = MstItm.CdItem " & _
                  "INNER JOIN MstItm MstItm_1 ON MstFGIL.CdItem = MstItm_1.CdItem INNER JOIN " & _
                  "MstGen ON MstItm_1.PurchaseUnit = MstGen.MstID " & _
                  "WHERE MstItm.ItemNmE = '" & Replace(MSF3.TextMatrix(i, 2), "'", "''") & "' AND MstGen.MstName = 'UNIT' " & _
                  "ORDER BY MstFGIL.AutoNo"
                cn1.Execute(sql)
            Else
                ' Any other column 12 value stores the packing row itself as one PAK row, with
                ' column 8 as GroupId and column 5 as the required quantity.
                sql = "insert into TempDB.dbo.ME_ItemList(GroupId,GroupNmE,Unit,Req_Qty,Data) values('" & Replace(MSF3.TextMatrix(i, 8), "'", "''") & "','" & Replace(MSF3.TextMatrix(i, 2), "'", "''") & "','" & Replace(MSF3.TextMatrix(i, 4), "'", "''") & "','" & Replace(MSF3.TextMatrix(i, 5), "'", "''") & "','PAK')"
                cn1.Execute(sql)
            End If
        Next

        ' Adds the equipment's DI lines from MstEQPL, each scaled by the entry quantity in txtqty.
        sql = "insert into TempDB.dbo.ME_ItemList(GroupId,GroupNmE,Unit,Req_Qty,Data) " & _
        "SELECT MstItm.CdItem AS GroupId, MstItm.ItemNmE AS GroupNmE, MstEQPL.Unit, " & _
                      "MstEQPL.Qty * " & Str(Val(txtqty.Text)) & " AS ReqQty, 'DI' AS Data " & _
               "FROM MstEQPL INNER JOIN MstItm ON MstEQPL.ItemCode = MstItm.CdItem " & _
               "WHERE MstEQPL.Data = 'DI' AND MstEQPL.CdItem = '" & machcode.ToString & "' ORDER BY MstEQPL.AutoNo"
        cn1.Execute(sql)

        ' Issue rows are added only for a saved entry. They use the item code and name as GroupId
        ' and GroupNmE, so they fall into the same group as requirement rows for that item.
        If s <> "" Then

            sql = " insert into TempDB.dbo.ME_ItemList(ItemNo,ItemNmE,GroupId,GroupNmE,Unit,Iss_Qty,Data) " & _
               "SELECT MstItm.CdItem, MstItm.ItemNmE, MstItm.CDItem, MstItm.ItemNmE, MstGen.NAME AS Unit, TrnIssueL.IssueQty, 'ISS' As Data " & _
               "FROM TrnIssue INNER JOIN TrnIssueL ON TrnIssue.EntNo = TrnIssueL.EntNo " & _
               "INNER JOIN MstItm ON TrnIssueL.CdItem = MstItm.CdItem " & _
               "INNER JOIN MstGen ON MstItm.PurchaseUnit = MstGen.MstID " & _
               "WHERE TrnIssue.MachineId = '" & Replace(s.ToString, "'", "''") & "' AND TrnIssue.IsEditDel = 'C' " & _
               "AND TrnIssue.Branchno = '" & branchno.ToString & "' AND MstGen.MstName = 'UNIT'"
            ' A blank end-date mask trims to "/  /". In that case only the start date bounds the
            ' issues; otherwise both bounds apply and are inclusive.
            If mtbmeenddate.Text.Trim = "/  /" Then
                sql = sql & " And TrnIssueL.IssueDt >= '" & VB6.Format(mtbmestartdate.Text, "dd/mmm/yyyy") & "'"
            Else
                sql = sql & " And TrnIssueL.IssueDt >= '" & VB6.Format(mtbmestartdate.Text, "dd/mmm/yyyy") & "'" _
                          & " And TrnIssueL.IssueDt <= '" & VB6.Format(mtbmeenddate.Text, "dd/mmm/yyyy") & "'"
            End If
            sql = sql & " ORDER BY TrnIssueL.AutoNo"
            cn1.Execute(sql)

            ' SUM over values that are all NULL is NULL, and NULL minus a number is NULL. Zeroing
            ' the NULLs keeps Diff_Qty defined for groups that have only requirement rows or only
            ' issue rows.
            sql = "update TempDB.dbo.ME_ItemList set req_Qty=0 where req_qty is Null"
            cn1.Execute(sql)
            sql = "update TempDB.dbo.ME_ItemList set Iss_Qty=0 where Iss_qty is Null"
            cn1.Execute(sql)
            sql = "update TempDB.dbo.ME_ItemList set Diff_Qty=0 "
            cn1.Execute(sql)
        End If

        ' Groups rows by GroupId, name and unit and drops groups whose requirement totals zero.
        ' For example, requirements 6 and 4 with an issue of 3 give Req 10, Iss 3, Diff 7.
        sql = "SELECT GroupId, GroupNmE, Unit, SUM((Req_Qty )) AS Req_Qty, SUM(Iss_Qty) AS Iss_Qty, SUM((Req_Qty )) - SUM(Iss_Qty) AS Diff_Qty FROM TempDB.dbo.ME_ItemList GROUP BY GroupId, GroupNmE, Unit Having Sum(Req_Qty)<>0"
        cn1.Execute(sql)
    End Sub
    ''' <summary>
    ''' Saves the form as a new entry. The header is written first, then each grid is written in
    ''' turn. Every write shares Trans, so nothing is kept unless Trans.Commit is reached. The
    ''' header's affected-row count then chooses the final message.
    ''' </summary>
    Private Sub InsertProc()

        Dim srdate As String = ""
        Dim erdate As String = ""
        Dim ecompdate As String = ""
        Dim hdate As String = ""
        Dim meno As String = ""
        Dim item As String = ""
        Dim item1 As String = ""
        Dim item2 As String = ""
        Dim recs As Integer
        Dim rec As Integer
        Dim rec1 As Integer
        Dim i As Integer
        Dim equid As Integer
        Try
            ' The connection is opened only when it is closed, before the transaction begins.
            If ConCommit.State = ConnectionState.Closed Then
                ConCommit.Open()
            End If
            Trans = ConCommit.BeginTransaction
            CmdCommit.Transaction = Trans

            ' The three dates are formatted once as day, abbreviated month and year. An unfilled
            ' mask is later recognised by its trimmed "/  /" text and stored as NULL.
            srdate = VB6.Format(mtbmestartdate.Text, "dd/MMM/yyyy")
            erdate = VB6.Format(mtbmeenddate.Text, "dd/MMM/yyyy")
            ecompdate = VB6.Format(mtbexpcompdate.Text, "dd/MMM/yyyy")

            ' meno receives the equipment's CdItem and is written to TrnEQP.EQPNm. With no name,
            ' or no matching item, it stays empty.
            If Gridtxtequipmentname.TextBox1.Text <> "" Then
                sql = "select CdItem from MstItm where ItemNmE = @ItemNmE"
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNmE", Gridtxtequipmentname.TextBox1.Text)
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                        meno = dr.GetInt64(0)
                    End If
                End If
            End If
            ' If txtmeecode already names a saved entry, codegenerate is called before the header
            ' insert uses txtmeecode.
            cmd = New SqlClient.SqlCommand("select EntNo from TrnEQP where EntNo=@EntNo", cn)
            cmd.Parameters.AddWithValue("@EntNo", txtmeecode.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                cn.Close()
                codegenerate()
            End If
            cn.Close()
            Dim soft_type1 As String = ""
            ' The Data column records "Acc" or "Inv" according to Soft_Type.
            If Soft_Type = "ACC" Then
                soft_type1 = "Acc"
            Else
                soft_type1 = "Inv"
            End If

            ' Single quotes are doubled so each text value stays inside its SQL literal. recs
            ' holds the header's affected-row count, which decides the final message.
            sql = "Insert Into TrnEQP(EntNo,Series,DocNo,EQPNo,EQPNm,Qty,StartDt,EndDt,ExpCompDt,CdUser,Host,IsEditDel,Branchno,Remarks,scrapper, Data) values('" & Replace(txtmeecode.Text, "'", "''") & "','" & _
            Replace(gridtxtseries.TextBox1.Text, "'", "''") & "','" & _
            Replace(txtdocno.Text, "'", "''") & "','" & _
            Replace(GridtxtEQPNo.TextBox1.Text, "'", "''") & "','" & _
            meno.ToString() & "','" & _
            Replace(txtqty.Text, "'", "''") & "'," & IIf(srdate.ToString.Trim.Equals("/  /"), "NULL", "'" & Replace(srdate.ToString, "'", "''") & "'") & "," & _
            IIf(erdate.ToString.Trim.Equals("/  /"), "NULL", "'" & Replace(erdate.ToString, "'", "''") & "'") & "," & _
            IIf(ecompdate.ToString.Trim.Equals("/  /"), "NULL", "'" & Replace(ecompdate.ToString, "'", "''") & "'") & ",'" & _
            UserCode.ToString() & "','" & _
            host1.ToString & "','" & _
            "C" & "','" & _
            branchno.ToString & "','" & _
            Replace(txtremark.Text, "'", "''") & "','" & _
            Replace(txtscrapper.Text, "'", "''") & "','" & _
            soft_type1.ToString & "')"

            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            recs = CmdCommit.ExecuteNonQuery

            ' MSF2 rows are stored with Data 'CON'. Each item name in column 4 must resolve to a
            ' CdItem before its line is written.
            For i = 1 To MSF2.Rows - 2
                item = 0
                If Not MSF2.TextMatrix(i, 4) = "" Then
                    ' Each lookup runs on cn, outside the transaction, with Read Uncommitted set
                    ' in the same batch.
                    sql = "Set Transaction Isolation Level Read Uncommitted select CdItem from MstItm where ItemNmE = @ItemNmE"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@ItemNmE", MSF2.TextMatrix(i, 4))
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                            item = dr.GetInt64(0)
                        Else
                            item = 0
                        End If
                    End If
                End If
                cn.Close()
                ' An empty or unknown name leaves item at 0, which sends the row to the error
                ' branch.
                If Not item = 0 Then

                    sql = "insert into TrnEQPL(EntNo,PartNo,UQty,Rate,Amount,Data,ItemCode) values('" & Replace(txtmeecode.Text, "'", "''") & "','" & Replace(MSF2.TextMatrix(i, 2), "'", "''") & "','" & Replace(MSF2.TextMatrix(i, 6), "'", "''") & "','" & Replace(MSF2.TextMatrix(i, 8), "'", "''") & "','" & Replace(MSF2.TextMatrix(i, 10), "'", "''") & "','CON','" & item.ToString & "')  "
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    rec = CmdCommit.ExecuteNonQuery

                    ' Under "ACC", each of these rows also gets a TrnEQPMfg row with the same
                    ' quantity, rate and amount.
                    If Soft_Type = "ACC" Then
                        sql = "Insert Into TrnEQPMfg (EntNo,CdItem,GroupId,Unit,Data,Qty,Rate,Amount) Values('" & Replace(txtmeecode.Text, "'", "''") & "','" & item & "','','','CON','" & Replace(MSF2.TextMatrix(i, 6), "'", "''") & "','" & Replace(MSF2.TextMatrix(i, 8), "'", "''") & "','" & Replace(MSF2.TextMatrix(i, 10), "'", "''") & "')"
                        CmdCommit.CommandText = sql
                        CmdCommit.Connection = ConCommit
                        CmdCommit.ExecuteNonQuery()
                    End If
                Else
                    ' Moves the grid cursor to the bad name and leaves the method. Finally then
                    ' closes ConCommit and disposes Trans without a commit, so nothing from this
                    ' save is kept and no outcome message appears.
                    MsgBox("Item Name is Not Match With DataBase, So Enter Correct Item Name !!", MsgBoxStyle.OkOnly, MsgTitle)
                    MSF2.Row = i
                    MSF2.Col = 4
                    SetATextBox()
                    Exit Sub
                End If
            Next

            ' MSF3 rows are stored as 'PAK'. The name in column 2 must resolve. YESORNO stores the
            ' column 12 flag that fillitemlt reads when expanding components.
            For i = 1 To MSF3.Rows - 2
                item1 = 0
                If Not MSF3.TextMatrix(i, 2) = "" Then
                    sql = "Set Transaction Isolation Level Read Uncommitted select CdItem from MstItm where ItemNmE = @ItemNmE"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@ItemNmE", MSF3.TextMatrix(i, 2))
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                            item1 = dr.GetInt64(0)
                        Else
                            item1 = 0
                        End If
                    End If
                End If
                If Not item1 = 0 Then
                    sql = "insert into TrnEQPL(EntNo,PartNo,Type,UQty,Amount,Painting,Packing,Final,Data,ItemCode,YESORNO) values('" & Replace(txtmeecode.Text, "'", "''") & "','" & Replace(MSF3.TextMatrix(i, 1), "'", "''") & "','" & Replace(MSF3.TextMatrix(i, 3), "'", "''") & "','" & Replace(MSF3.TextMatrix(i, 5), "'", "''") & "','" & Replace(MSF3.TextMatrix(i, 6), "'", "''") & "','" & Replace(MSF3.TextMatrix(i, 9), "'", "''") & "','" & Replace(MSF3.TextMatrix(i, 10), "'", "''") & "','" & Replace(MSF3.TextMatrix(i, 11), "'", "''") & "','PAK','" & item1.ToString & "','" & Replace(MSF3.TextMatrix(i, 12), "'", "''") & "')  "
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    rec1 = CmdCommit.ExecuteNonQuery
                Else
                    ' This error path reports the row and column but does not move the grid
                    ' cursor; it then leaves the method the same way as the MSF2 case.
                    MsgBox(MSF3.TextMatrix(i, 2) & "Item Name is Not Match With DataBase, So Enter Correct Item Name. Row No : " & i & " Col No : 2", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If
            Next

            ' MSF4 rows are stored as 'INW'. The column 4 lookup only decides whether the row is
            ' written; ItemCode comes from column 12 and INWDate from column 14, which is NULL
            ' when blank or an unfilled mask.
            For i = 1 To MSF4.Rows - 2
                item2 = 0
                If Not MSF4.TextMatrix(i, 4) = "" Then
                    sql = "Set Transaction Isolation Level Read Uncommitted select CdItem from MstItm where ItemNmE = @ItemNmE"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@ItemNmE", MSF4.TextMatrix(i, 4))
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                            item2 = dr.GetInt64(0)
                        Else
                            item2 = 0
                        End If
                    End If
                End If

                hdate = VB6.Format(MSF4.TextMatrix(i, 14), "dd/MMM/yyyy")
                If Not item2 = 0 Then
                    sql = "insert into TrnEQPL(EntNo,PartNo,UQty,Data,ItemCode,INWDate) values('" & Replace(txtmeecode.Text, "'", "''") & "','" & Replace(MSF4.TextMatrix(i, 2), "'", "''") & "','" & Replace(MSF4.TextMatrix(i, 8), "'", "''") & "','" & "INW" & "','" & Replace(MSF4.TextMatrix(i, 12), "'", "''") & "'," & IIf(hdate.ToString.Trim.Equals("/  /") OrElse hdate.Trim = "", "NULL", "'" & Replace(hdate.ToString, "'", "''") & "'") & ")"
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    rec1 = CmdCommit.ExecuteNonQuery
                Else
                    MsgBox(MSF4.TextMatrix(i, 4) & "Item Name is Not Match With DataBase, So Enter Correct Item Name. Row No : " & i & " Col No : 4", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If
            Next
            Dim itemid As Integer = 0
            ' Under "ACC", each MSF summary row adds a TrnEQPMfg row with its required quantity
            ' from column 8. Names that do not resolve are skipped without a message.
            If Soft_Type = "ACC" Then
                For i = 1 To MSF.Rows - 2
                    itemid = 0
                    If Not MSF.TextMatrix(i, 4) = "" Then
                        itemid = 0
                        sql = "Set Transaction Isolation Level Read Uncommitted select CdItem from MstItm where ItemNmE = @ItemNmE"
                        cn.Close()
                        cn.Open()
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@ItemNmE", MSF.TextMatrix(i, 4))
                        dr = cmd.ExecuteReader
                        If dr.Read Then
                            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                                itemid = dr.GetInt64(0)
                            Else
                                itemid = 0
                            End If
                        End If
                    End If
                    If Not itemid = 0 Then
                        If Soft_Type = "ACC" Then
                            sql = "Insert Into TrnEQPMfg (EntNo,CdItem,GroupId,Unit,Data,Qty) Values('" & Replace(txtmeecode.Text, "'", "''") & "','" & itemid & "','','','','" & Replace(MSF.TextMatrix(i, 8), "'", "''") & "')"
                            CmdCommit.CommandText = sql
                            CmdCommit.Connection = ConCommit
                            CmdCommit.ExecuteNonQuery()
                        End If
                    End If
                Next
            End If
            ' Sets ChkActInact = 1 on the equipment item inside the same transaction. With no
            ' match, equid stays 0 and the update uses cditem 0.
            sql = "Set Transaction Isolation Level Read Uncommitted select cditem from mstitm where itemnme=@ItemNmE"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ItemNmE", Gridtxtequipmentname.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then
                equid = dr.GetInt64(0)
            End If
            cn.Close()
            sql = "Update MstItm Set ChkActInact = 1 where cditem='" & equid.ToString & "'"
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()
            ' This point is reached only after every write above has succeeded.
            Trans.Commit()
        Catch ex As Exception
            ' Rollback any changes if transaction failed.

            Try

                ' Rollback is tried only while Trans still has a connection. If the rollback
                ' itself fails, that failure is reported and the main error message still follows.
                If Not Trans Is Nothing AndAlso Not Trans.Connection Is Nothing Then
                    Trans.Rollback()
                End If

            Catch sqlex As SqlClient.SqlException
                If Not Trans.Connection Is Nothing Then
                    MsgBox("An exception of type " & sqlex.GetType().ToString() & _
                   " was encountered while attempting to roll back the transaction.")
                End If

            End Try

            MsgBox("Data Not Inserted " & _
           vbCr & "An exception of type " & ex.GetType().ToString() & _
                 " was encountered while inserting the data.")

            Exit Sub
        Finally
            ' Runs on every exit path, including each Exit Sub, so ConCommit is closed after every
            ' attempt.
            CmdCommit.Dispose()
            ConCommit.Close()
            If Not Trans Is Nothing Then Trans.Dispose()
        End Try
        ' recs is 0 when the header insert was not reached or affected no rows. After a successful
        ' save, NewData is called.
        If recs > 0 Then
            MsgBox("Record Is Successfully Inserted !!", MsgBoxStyle.OkOnly, MsgTitle)
            Call NewData()
        Else : MsgBox("Record Is Not Inserted !!", MsgBoxStyle.OkOnly, MsgTitle)
        End If


    End Sub
End Class
End Namespace
