' Saves edits to an existing manufacturing equipment entry, and moves the cursor with the Enter
' key through the entry fields while checking them against the item master. Updateproc runs every
' write on ConCommit inside one transaction, Trans. It updates the TrnEQP header first. It then
' deletes and re-inserts the line rows in TrnEQPL for the consumption grid MSF2 ('CON'), the
' packing grid MSF3 ('PAK') and the inward grid MSF4 ('INW'). When Soft_Type is "ACC" it also
' rebuilds TrnEQPMfg, and it finally sets ChkActInact on the equipment item. Item names are turned
' into CdItem codes through the separate connection cn, which sits outside the transaction. The
' key-press handlers share the same sql, cn, cmd and dr fields, and each one closes cn and opens
' it again before using it.
#Region "Imports"
Imports ADODB
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Data.DataRow
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
#End Region
Namespace Inventory
Partial Public Class Frm_ManufacturingEquipmentEntry
    Inherits System.Windows.Forms.Form

#Region "Up-date the Record"
    ''' <summary>
    ''' Later steps depend on earlier ones: the header update sets i, which decides the final
    ''' message, and every line-table delete must run before its grid loop, or rows would be
    ''' inserted twice.
    ''' </summary>
    Private Sub Updateproc()

        Dim PCode1, PCode2, PCode3 As String
        Dim PCode4, PCode5 As Integer
        Dim i, j As Integer
        Dim EQPCode As String
        Dim istartdate As String = ""
        Dim ienddate, ecompdate, hdate As String
        Dim rowNo As Integer

        ienddate = ""
        ecompdate = ""
        hdate = ""
        EQPCode = ""
        PCode1 = ""
        PCode2 = ""
        PCode3 = ""

        Try
            ' The connection is opened only when it is closed, and the transaction is attached to
            ' CmdCommit, so every ExecuteNonQuery below joins Trans until Commit or Rollback.
            If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
            Trans = ConCommit.BeginTransaction
            CmdCommit.Transaction = Trans

            ' A blank masked date box formats to text whose trimmed form is "/  /". The SQL
            ' builder below tests for that form to write NULL instead of a date.
            istartdate = VB6.Format(mtbmestartdate.Text, "dd/MMM/yyyy")
            ienddate = VB6.Format(mtbmeenddate.Text, "dd/MMM/yyyy")
            ecompdate = VB6.Format(mtbexpcompdate.Text, "dd/MMM/yyyy")

            'Update Item Code 
            If Gridtxtequipmentname.TextBox1.Text <> "" Then
                sql = "select CdItem from MstItm where ItemNmE = @ItemNmE"
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNmE", Gridtxtequipmentname.TextBox1.Text)
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                        ' GetInt64 reads the code as a Long, and the assignment turns it into a
                        ' String for EQPCode.
                        EQPCode = dr.GetInt64(0)
                    End If
                End If
            End If

            ' Each date column gets either its parameter or the literal NULL. For example, a blank
            ' end date produces "EndDt=NULL,", and the @EndDt parameter added below is then unused
            ' by the statement.
            sql = "Update TrnEQP set " & _
            "Series=@Series," & _
            "DocNo=@DocNo," & _
            "EQPNo=@EQPNo," & _
            "EQPNm=@EQPNm," & _
            "Qty=@Qty," & _
            "StartDt=" & IIf(istartdate.ToString.Trim.Equals("/  /"), "NULL", "@StartDt") & "," & _
            "EndDt=" & IIf(ienddate.ToString.Trim.Equals("/  /"), "NULL", "@EndDt") & "," & _
            "ExpCompDt=" & IIf(ecompdate.ToString.Trim.Equals("/  /"), "NULL", "@ExpCompDt") & "," & _
            "CdUser=@CdUser," & _
            "Host=@Host," & _
            "branchNo=@branchNo," & _
            "Remarks=@Remarks," & _
            "scrapper=@scrapper" & _
            " where EntNo=@EntNo"
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@DocNo", txtdocno.Text)
            CmdCommit.Parameters.AddWithValue("@EQPNo", GridtxtEQPNo.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@EQPNm", EQPCode.ToString())
            CmdCommit.Parameters.AddWithValue("@Qty", txtqty.Text)
            CmdCommit.Parameters.AddWithValue("@StartDt", istartdate.ToString)
            CmdCommit.Parameters.AddWithValue("@EndDt", ienddate.ToString)
            CmdCommit.Parameters.AddWithValue("@ExpCompDt", ecompdate.ToString)
            CmdCommit.Parameters.AddWithValue("@CdUser", UserCode.ToString())
            CmdCommit.Parameters.AddWithValue("@Host", host1.ToString())
            CmdCommit.Parameters.AddWithValue("@branchNo", branchno.ToString())
            CmdCommit.Parameters.AddWithValue("@Remarks", txtremark.Text)
            CmdCommit.Parameters.AddWithValue("@scrapper", txtscrapper.Text)
            CmdCommit.Parameters.AddWithValue("@EntNo", txtmeecode.Text)
            ' i holds only the header's affected-row count. It is 0 when no TrnEQP row has EntNo
            ' equal to txtmeecode, and it alone decides the success message at the end.
            i = CmdCommit.ExecuteNonQuery

            ' TrnEQPMfg is cleared for this entry only under "ACC", because only that mode inserts
            ' into it again, from MSF2 and MSF.
            If Soft_Type = "ACC" Then
                sql = "Delete from TrnEQPMfg Where EntNo=@EntNo"
                CmdCommit.CommandText = sql
                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtmeecode.Text)
                CmdCommit.ExecuteNonQuery()
            End If

            ' Consumption lines are replaced, not merged: every 'CON' row for the entry is
            ' deleted, and the grid is written back in full.
            sql = "Delete from TrnEQPL Where EntNo=@EntNo and Data='CON'"
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@EntNo", txtmeecode.Text)
            CmdCommit.ExecuteNonQuery()

            ' Grid row 0 and the last grid row are never saved. For example, with Rows = 5 the
            ' loop writes rows 1 to 3.
            For rowNo = 1 To MSF2.Rows - 2
                ' PCode1 is reset to "0" for each row, so a row with an empty name, or a name with
                ' no MstItm match, stays at "0" and stops the save below.
                PCode1 = "0"
                If MSF2.get_TextMatrix(rowNo, 4) <> "" Then
                    ' The Read Uncommitted prefix lets this lookup read MstItm rows that other
                    ' transactions have not yet committed.
                    sql = "Set Transaction Isolation Level Read Uncommitted select CdItem from MstItm where ItemNmE = @ItemNmE"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@ItemNmE", MSF2.get_TextMatrix(rowNo, 4))
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                            PCode1 = dr.GetInt64(0)
                        Else
                            PCode1 = 0
                        End If
                    End If
                End If

                ' Closing cn here also closes the reader dr, before the next row's lookup reuses
                ' both fields.
                cn.Close()

                ' One unmatched row ends the whole save. The user is told, the cursor is placed on
                ' column 4 of that row through SetATextBox, and Exit Sub leaves Trans uncommitted.
                ' Finally still runs and closes ConCommit, and no result message is shown.
                If PCode1 <> "0" Then

                    ' The row is read from fixed columns: 2 PartNo, 6 quantity, 8 rate, 10 amount.
                    ' The matched CdItem is stored as ItemCode.
                    sql = "insert into TrnEQPL(EntNo,PartNo,UQty,Rate,Amount,Data,ItemCode) values(@EntNo,@PartNo,@UQty,@Rate,@Amount,'CON',@ItemCode)  "
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtmeecode.Text)
                    CmdCommit.Parameters.AddWithValue("@PartNo", MSF2.get_TextMatrix(rowNo, 2))
                    CmdCommit.Parameters.AddWithValue("@UQty", MSF2.get_TextMatrix(rowNo, 6))
                    CmdCommit.Parameters.AddWithValue("@Rate", MSF2.get_TextMatrix(rowNo, 8))
                    CmdCommit.Parameters.AddWithValue("@Amount", MSF2.get_TextMatrix(rowNo, 10))
                    CmdCommit.Parameters.AddWithValue("@ItemCode", PCode1.ToString())
                    j = CmdCommit.ExecuteNonQuery

                    ' In "ACC" mode each consumption row is mirrored into TrnEQPMfg with Data
                    ' 'CON' and empty GroupId and Unit.
                    If Soft_Type = "ACC" Then
                        sql = "Insert Into TrnEQPMfg (EntNo,CdItem,GroupId,Unit,Data,Qty,Rate,Amount) Values(@EntNo,@CdItem,'','','CON',@Qty,@Rate,@Amount)"
                        CmdCommit.CommandText = sql
                        CmdCommit.Connection = ConCommit
                        CmdCommit.Parameters.Clear()
                        CmdCommit.Parameters.AddWithValue("@EntNo", txtmeecode.Text)
                        CmdCommit.Parameters.AddWithValue("@CdItem", PCode1)
                        CmdCommit.Parameters.AddWithValue("@Qty", MSF2.get_TextMatrix(rowNo, 6))
                        CmdCommit.Parameters.AddWithValue("@Rate", MSF2.get_TextMatrix(rowNo, 8))
                        CmdCommit.Parameters.AddWithValue("@Amount", MSF2.get_TextMatrix(rowNo, 10))
                        CmdCommit.ExecuteNonQuery()
                    End If
                Else
                    MsgBox("Item Name is Not Match With DataBase, So Enter Correct Item Name !!", MsgBoxStyle.OkOnly, MsgTitle)
                    MSF2.Row = rowNo
                    MSF2.Col = 4
                    Call SetATextBox()
                    Exit Sub
                End If
            Next rowNo

            ' Packing lines use the same delete-then-reinsert pattern, under Data 'PAK'.
            sql = "Delete from TrnEQPL Where EntNo=@EntNo and Data='PAK'"
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@EntNo", txtmeecode.Text)
            CmdCommit.ExecuteNonQuery()

            ' In this grid the item name is in column 2, while in MSF2 and MSF4 it is in column 4.
            For rowNo = 1 To MSF3.Rows - 2
                PCode2 = "0"
                If MSF3.get_TextMatrix(rowNo, 2) <> "" Then
                    sql = "Set Transaction Isolation Level Read Uncommitted select CdItem from MstItm where ItemNmE = @ItemNmE"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@ItemNmE", MSF3.get_TextMatrix(rowNo, 2))
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                            PCode2 = dr.GetInt64(0)
                        Else
                            PCode2 = 0
                        End If
                    End If
                End If

                ' PCode2 is a String and is converted to a number for this comparison, so "0"
                ' equals 0 and blocks the insert.
                If PCode2 <> 0 Then

                    ' Columns 1, 3, 5, 6, 9, 10, 11 and 12 go to PartNo, Type, UQty, Amount,
                    ' Painting, Packing, Final and YESORNO.
                    sql = "insert into TrnEQPL(EntNo,PartNo,Type,UQty,Amount,Painting,Packing,Final,Data,ItemCode,YESORNO) " & _
                          "values(@EntNo,@PartNo,@Type,@UQty,@Amount,@Painting,@Packing,@Final,'PAK',@ItemCode,@YESORNO)  "
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtmeecode.Text)
                    CmdCommit.Parameters.AddWithValue("@PartNo", MSF3.get_TextMatrix(rowNo, 1))
                    CmdCommit.Parameters.AddWithValue("@Type", MSF3.get_TextMatrix(rowNo, 3))
                    CmdCommit.Parameters.AddWithValue("@UQty", MSF3.get_TextMatrix(rowNo, 5))
                    CmdCommit.Parameters.AddWithValue("@Amount", MSF3.get_TextMatrix(rowNo, 6))
                    CmdCommit.Parameters.AddWithValue("@Painting", MSF3.get_TextMatrix(rowNo, 9))
                    CmdCommit.Parameters.AddWithValue("@Packing", MSF3.get_TextMatrix(rowNo, 10))
                    CmdCommit.Parameters.AddWithValue("@Final", MSF3.get_TextMatrix(rowNo, 11))
                    CmdCommit.Parameters.AddWithValue("@ItemCode", PCode2.ToString())
                    CmdCommit.Parameters.AddWithValue("@YESORNO", MSF3.get_TextMatrix(rowNo, 12))
                    j = CmdCommit.ExecuteNonQuery
                Else
                    ' The message names the bad item and its row, but no cell is focused. Exit Sub
                    ' again leaves Trans uncommitted.
                    MsgBox(MSF3.get_TextMatrix(rowNo, 2) & "Item Name is Not Match With DataBase, So Enter Correct Item Name. Row No : " & rowNo & " Col No : 2", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If
            Next rowNo

            ' Inward lines are replaced under Data 'INW' in the same way.
            sql = "Delete from TrnEQPL Where EntNo=@EntNo and Data='INW'"
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@EntNo", txtmeecode.Text)
            CmdCommit.ExecuteNonQuery()

            For rowNo = 1 To MSF4.Rows - 2
                PCode3 = "0"
                If MSF4.get_TextMatrix(rowNo, 4) <> "" Then
                    sql = "Set Transaction Isolation Level Read Uncommitted select CdItem from MstItm where ItemNmE = @ItemNmE"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@ItemNmE", MSF4.get_TextMatrix(rowNo, 4))
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                            PCode3 = dr.GetInt64(0)
                        Else
                            PCode3 = 0
                        End If
                    End If
                End If

                ' The inward date comes from column 14. A blank cell yields the "/  /" form, and
                ' the @INWDate parameter below maps that form to DBNull.
                hdate = VB6.Format(MSF4.get_TextMatrix(rowNo, 14), "dd/MMM/yyyy")

                If hdate Is Nothing Then
                    hdate = "NULL"
                End If

                If PCode3 <> 0 Then
                    sql = "insert into TrnEQPL(EntNo,PartNo,UQty,Data,ItemCode,INWDate) " & _
                    "values(@EntNo,@PartNo,@UQty,'INW',@ItemCode,@INWDate)"
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtmeecode.Text)
                    CmdCommit.Parameters.AddWithValue("@PartNo", MSF4.get_TextMatrix(rowNo, 2))
                    CmdCommit.Parameters.AddWithValue("@UQty", MSF4.get_TextMatrix(rowNo, 8))
                    ' ItemCode is taken from grid column 12, not from the looked-up PCode3. PCode3
                    ' only decides whether the row is saved.
                    CmdCommit.Parameters.AddWithValue("@ItemCode", MSF4.get_TextMatrix(rowNo, 12))
                    ' An empty or "/  /" date is sent as DBNull.Value. Any other text is passed as
                    ' the formatted string and left for SQL Server to convert.
                    CmdCommit.Parameters.AddWithValue("@INWDate", IIf(Trim(hdate) = "" OrElse Trim(hdate) = "/  /", DBNull.Value, hdate))
                    j = CmdCommit.ExecuteNonQuery
                Else
                    MsgBox(MSF4.get_TextMatrix(rowNo, 4) & "Item Name is Not Match With DataBase, So Enter Correct Item Name. Row No : " & rowNo & " Col No : 4", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If
            Next rowNo

            PCode4 = 0

            ' The MSF grid is written only in "ACC" mode, as TrnEQPMfg rows with empty Data.
            ' Unlike the other grids, a row with no item match is skipped silently, not treated as
            ' an error.
            If Soft_Type = "ACC" Then
                For rowNo = 1 To MSF.Rows - 2
                    PCode4 = 0
                    If MSF.get_TextMatrix(rowNo, 4) <> "" Then
                        PCode4 = 0
                        sql = "Set Transaction Isolation Level Read Uncommitted select CdItem from MstItm where ItemNmE = @ItemNmE"
                        cn.Close()
                        cn.Open()
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@ItemNmE", MSF.get_TextMatrix(rowNo, 4))
                        dr = cmd.ExecuteReader
                        If dr.Read Then
                            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                                PCode4 = dr.GetInt64(0)
                            Else
                                PCode4 = 0
                            End If
                        End If
                    End If

                    If PCode4 <> 0 Then

                        ' Only item code and quantity (column 8) are stored here. GroupId, Unit
                        ' and Data are written as empty strings.
                        sql = "Insert Into TrnEQPMfg (EntNo,CdItem,GroupId,Unit,Data,Qty) Values(@EntNo,@CdItem,'','','',@Qty)"
                        CmdCommit.CommandText = sql
                        CmdCommit.Connection = ConCommit
                        CmdCommit.Parameters.Clear()
                        CmdCommit.Parameters.AddWithValue("@EntNo", txtmeecode.Text)
                        CmdCommit.Parameters.AddWithValue("@CdItem", CStr(PCode4))
                        CmdCommit.Parameters.AddWithValue("@Qty", MSF.get_TextMatrix(rowNo, 8))
                        CmdCommit.ExecuteNonQuery()
                    End If
                Next rowNo
            End If

            ' The equipment code is looked up again, this time into the Integer PCode5. If the
            ' name matches nothing, PCode5 stays 0. A code above Integer range raises an
            ' exception, which the Catch below handles.
            sql = "Set Transaction Isolation Level Read Uncommitted select cditem from mstitm where itemnme=@ItemNmE"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ItemNmE", Gridtxtequipmentname.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then
                PCode5 = dr.GetInt64(0)
            End If
            cn.Close()

            ' This sets ChkActInact to 1 on the equipment's own MstItm row, inside the same
            ' transaction as the line rows.
            sql = "Update MstItm Set ChkActInact = 1 where cditem=@cditem"
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@cditem", PCode5.ToString())
            CmdCommit.ExecuteNonQuery()

            ' The transaction is committed only when every grid loop finishes without an unmatched
            ' row and no statement has thrown.
            Trans.Commit()

        Catch ex As Exception

            Try

                ' Rollback is tried only while Trans still has a connection. A rollback failure is
                ' reported on its own, and the data-not-updated message follows it.
                If Not Trans Is Nothing AndAlso Not Trans.Connection Is Nothing Then
                    Trans.Rollback()
                End If
            Catch exRollback As SqlException

                If Not Trans.Connection Is Nothing Then
                    MsgBox("An exception of type " & exRollback.GetType().ToString() & _
                          " was encountered while attempting to roll back the transaction.")
                End If
            End Try

            MsgBox("Data Not Updated " & vbCr & "An exception of type " & ex.GetType().ToString() & _
                  " was encountered while inserting the data.")

            ' Exit Sub skips the result message and NewData, so the form keeps the entered values
            ' after a failure.
            Exit Sub
        Finally

            ' Finally runs on success, on an exception, and on the early Exit Sub of an unmatched
            ' row. CmdCommit is disposed and ConCommit is closed each time Updateproc runs.
            CmdCommit.Parameters.Clear()
            CmdCommit.Dispose()
            ConCommit.Close()
            If Not Trans Is Nothing Then Trans.Dispose()
        End Try


        ' Success depends only on the header update's row count. Line-table failures never reach
        ' this point, because they either exit early or land in the Catch.
        If i > 0 Then
            MsgBox("Record Is Successfully Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
            ' NewData runs only after a successful update.
            NewData()
        Else
            MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
        End If

    End Sub
#End Region

#Region "When Press The Enter Key Move The Cursor Then Run The Sub Named SetAText"

    ''' <summary>
    ''' Character 13 is Enter. Each Enter moves the cursor: series to document number, then on to
    ''' the equipment number box.
    ''' </summary>
    Private Sub gridtxtseries_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtseries.TKeyPress
        If (Asc(e.KeyChar)) = 13 Then
            txtdocno.Focus()
        End If
    End Sub

    Private Sub txtdocno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdocno.KeyPress
        If (Asc(e.KeyChar)) = 13 Then
            GridtxtEQPNo.TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' On Enter, a non-empty equipment number is looked up among items with Data 'EQP', and the
    ''' matching name is filled in. An unknown number shows a message and returns without moving the
    ''' cursor, leaving cn open until the next handler closes it.
    ''' </summary>
    Private Sub GridtxtEQPNo_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtEQPNo.TKeyPress
        If (Asc(e.KeyChar)) = 13 Then
            If GridtxtEQPNo.TextBox1.Text <> "" Then
                sql = "SELECT ItemNmE  FROM MstItm WHERE Data = 'EQP' AND ItemNo = @ItemNo"
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNo", GridtxtEQPNo.TextBox1.Text)
                dr = cmd.ExecuteReader
                If dr.Read Then
                    Gridtxtequipmentname.TextBox1.Text = dr.GetString(0)
                Else
                    MsgBox("Invalid Item No , So Enter Correct Item No !!", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If
                cn.Close()
            End If
            ' sql is cleared, and the cursor moves to the equipment name even when the number box
            ' was empty.
            sql = ""
            Gridtxtequipmentname.TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' On Enter, both the equipment name and the number must be filled in. The name is looked up
    ''' among 'EQP' items, and the number box is rewritten with that item's ItemNo before gridvis is
    ''' called on it.
    ''' </summary>
    Private Sub Gridtxtequipmentname_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtequipmentname.TKeyPress
        If (Asc(e.KeyChar)) = 13 Then
            If Gridtxtequipmentname.TextBox1.Text <> "" And GridtxtEQPNo.TextBox1.Text <> "" Then
                sql = "SELECT ItemNo FROM MstItm WHERE Data = 'EQP' AND ItemNmE = @ItemNmE"
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNmE", Gridtxtequipmentname.TextBox1.Text)
                dr = cmd.ExecuteReader
                If dr.Read Then
                    GridtxtEQPNo.TextBox1.Text = dr.GetString(0)
                    GridtxtEQPNo.gridvis()
                Else
                    MsgBox("Invalid Item Name , So Enter Correct Item Name !!", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If
                cn.Close()
            Else
                MsgBox("Please Enter The Equipment Name !!", MsgBoxStyle.OkOnly, MsgTitle)
                Gridtxtequipmentname.TextBox1.Focus()
                Exit Sub
            End If
            ' After a valid name, the cursor goes to the end date when that box is enabled,
            ' otherwise to the expected completion date. The quantity handler below uses the same
            ' rule.
            If mtbmeenddate.Enabled = True Then
                mtbmeenddate.Focus()
            Else
                mtbexpcompdate.Focus()
            End If
        End If


    End Sub

    Private Sub txtqty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtqty.KeyPress
        ' Each typed character is replaced by the character code that onlynumber returns for it
        ' and txtqty.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtqty))
        If (Asc(e.KeyChar)) = 13 Then
            If mtbmeenddate.Enabled = True Then
                mtbmeenddate.Focus()
            Else
                mtbexpcompdate.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' On Enter, a blank or unparseable start date is refused. Otherwise TrnEQP is searched for an
    ''' entry with the same start date, equipment number and equipment name, joined through EQPNm =
    ''' CdItem. Any match blocks moving on.
    ''' </summary>
    Private Sub mtbmestartdate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbmestartdate.KeyPress
        If (Asc(e.KeyChar)) = 13 Then
            If mtbmestartdate.Text.Trim = "/  /" OrElse Not IsDate(mtbmestartdate.Text) Then
                MsgBox("Please Enter The Start Date", MsgBoxStyle.Information, MsgTitle)
                mtbmestartdate.Focus()
                Exit Sub
            End If
            sql = "SELECT TrnEQP.EQPNo FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem  WHERE TrnEQP.StartDt = @StartDt AND TrnEQP.EQPNo = @EQPNo AND MstItm.ItemNmE = @ItemNmE"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            ' The parsed date is sent in the same dd/MMM/yyyy text form that Updateproc writes to
            ' StartDt, so the stored and searched values are formatted alike.
            cmd.Parameters.AddWithValue("@StartDt", VB6.Format(CDate(mtbmestartdate.Text), "dd/MMM/yyyy"))
            cmd.Parameters.AddWithValue("@EQPNo", GridtxtEQPNo.TextBox1.Text)
            cmd.Parameters.AddWithValue("@ItemNmE", Gridtxtequipmentname.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then
                MsgBox("Please Check The Start Date. The Same Date Has Same Equipment No is Created.", MsgBoxStyle.OkOnly, MsgTitle)
                mtbmestartdate.Focus()
                Exit Sub
            End If
            If mtbmeenddate.Enabled = True Then
                mtbmeenddate.Focus()
            Else
                mtbexpcompdate.Focus()
            End If
        End If
    End Sub
#End Region

End Class
End Namespace
