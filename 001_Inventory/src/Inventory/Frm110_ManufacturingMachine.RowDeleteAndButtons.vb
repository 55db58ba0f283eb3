' Keyboard, grid and button handling for the manufacturing machine form, where three flex grids
' list MstMACL rows for the machine code in txtcdmachine, split by the Data value PAK (MSF), EQP
' (MSF1) and OTH (MSF2). A Delete key press on a grid passes the grid's name to
' SelectRecordDelete. That method asks for confirmation, deletes by the AutoNo held in column 7,
' then refills the same grid through its matching fillgrid method. All database work shares the
' sql, cmd, cn and dr1 members, so each step closes and reopens cn before running its command. The
' Save button rechecks the user's Add or Edit right against the mode label before calling
' savedata.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm110_ManufacturingMachine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter (code 13) moves focus on to txtname so entry can continue from the keyboard.
    ''' </summary>
    Private Sub txtmachineno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmachineno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtname.Focus()
        End If
    End Sub

    Private Sub txtweight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtweight.KeyPress
        ' The typed character is replaced by the code onlynumber returns for it and txtweight, and
        ' the Enter test below sees that filtered character, not the raw key.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtweight))
        If Asc(e.KeyChar) = 13 Then
            txtsize.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The Delete key (46) removes the selected row when the user has the Del right and DELETE is
    ''' ticked. After a Down arrow (40), row points one below the selection unless the selection
    ''' is already on the last row.
    ''' </summary>
    Private Sub MSF_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles MSF.PreviewKeyDown
        Dim row As Integer = MSF.RowSel
        If e.KeyValue = 40 Then
            If MSF.Rows - 1 <> MSF.RowSel Then
                If MSF.RowSel = 0 Then
                    row = MSF.RowSel + 1
                Else
                    row = MSF.RowSel + 1
                End If
            End If
        End If
        ' Deletion needs all three conditions: the Delete key, a nonzero Del right and the delete
        ' check box ticked. If any one is missing, the key press does nothing here.
        If e.KeyValue = 46 AndAlso URights.Del <> 0 AndAlso chkdelete.Checked Then
            SelectRecordDelete(row, "MSF")
        End If
    End Sub

    Private Sub MSF_KeyUpEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyUpEvent) Handles MSF.KeyUpEvent
        If e.keyCode = 38 Then
            If e.keyCode = 46 Then
                SelectRecordDelete(MSF.RowSel, "MSF")
            End If
        End If
    End Sub

    Private Sub MSF1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles MSF1.PreviewKeyDown
        Dim row As Integer = MSF1.RowSel
        If e.KeyValue = 40 Then
            If MSF1.Rows - 1 <> MSF1.RowSel Then
                If MSF1.RowSel = 0 Then
                    row = MSF1.RowSel + 1
                Else
                    row = MSF1.RowSel + 1
                End If
            End If
        End If
        If e.KeyValue = 46 AndAlso URights.Del <> 0 AndAlso chkdelete.Checked Then
            ' Same rule as for MSF, but the row goes to the EQP branch of SelectRecordDelete.
            SelectRecordDelete(row, "MSF1")
        End If
    End Sub

    Private Sub MSF1_KeyUpEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyUpEvent) Handles MSF1.KeyUpEvent
        If e.keyCode = 38 Then
            If e.keyCode = 46 Then
                SelectRecordDelete(MSF1.RowSel, "MSF1")
            End If
        End If
    End Sub

    Private Sub MSF2_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles MSF2.PreviewKeyDown
        Dim row As Integer = MSF2.RowSel
        If e.KeyValue = 40 Then
            If MSF2.Rows - 1 <> MSF2.RowSel Then
                If MSF2.RowSel = 0 Then
                    row = MSF2.RowSel + 1
                Else
                    row = MSF2.RowSel + 1
                End If
            End If
        End If
        If e.KeyValue = 46 AndAlso URights.Del <> 0 AndAlso chkdelete.Checked Then
            ' Same rule as for MSF, but the row goes to the OTH branch of SelectRecordDelete.
            SelectRecordDelete(row, "MSF2")
        End If
    End Sub

    Private Sub MSF2_KeyUpEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyUpEvent) Handles MSF2.KeyUpEvent
        If e.keyCode = 38 Then
            If e.keyCode = 46 Then
                SelectRecordDelete(MSF2.RowSel, "MSF2")
            End If
        End If
    End Sub

    ''' <summary>
    ''' ind is a grid row, and gridnm picks which grid, Data code and refill method apply; any other
    ''' name does nothing. For example, ind 2 with "MSF1" reads row 2 of MSF1, deletes the MstMACL
    ''' row whose AutoNo equals its column 7 and whose Data is 'EQP', then calls fillgrid2.
    ''' </summary>
    Private Sub SelectRecordDelete(ByVal ind As Integer, ByVal gridnm As String)
        Dim Affected As Integer
        If gridnm.ToString = "MSF" Then
            ' A blank column 1 (PartNo) marks an empty row, such as the spare row the fill methods
            ' leave after the last record, so no prompt is shown for it.
            If MSF.get_TextMatrix(ind, 1) <> "" Then
                If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then

                    sql = "delete from MstMACL where AutoNo=@AutoNo and Data='PAK'"
                    ' Closing cn first also ends any reader a fill method left open on it, so the
                    ' delete command can run, and reopening gives the command a live connection.
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    ' Column 7 holds AutoNo as written by fillgrid1, and the Data filter keeps the
                    ' delete within PAK rows even if the same number exists in another category.
                    cmd.Parameters.AddWithValue("@AutoNo", MSF.get_TextMatrix(ind, 7))
                    Affected = cmd.ExecuteNonQuery
                    ' When no row matched (Affected is 0), the user sees no message and the grid
                    ' is not reloaded.
                    If Affected > 0 Then
                        MsgBox("Record Is Successfully Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                        fillgrid1()
                    End If
                End If
            End If
        End If
        If gridnm.ToString = "MSF1" Then
            If MSF1.get_TextMatrix(ind, 1) <> "" Then
                If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then

                    ' EQP rows belong to MSF1 and are reloaded with fillgrid2.
                    sql = "delete from MstMACL where AutoNo=@AutoNo and Data='EQP'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@AutoNo", MSF1.get_TextMatrix(ind, 7))
                    Affected = cmd.ExecuteNonQuery
                    If Affected > 0 Then
                        MsgBox("Record Is Successfully Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                        fillgrid2()
                    End If
                End If
            End If
        End If
        If gridnm.ToString = "MSF2" Then
            If MSF2.get_TextMatrix(ind, 1) <> "" Then
                If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then

                    ' OTH rows belong to MSF2 and are reloaded with fillgrid3.
                    sql = "delete from MstMACL where AutoNo=@AutoNo and Data='OTH'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@AutoNo", MSF2.get_TextMatrix(ind, 7))
                    Affected = cmd.ExecuteNonQuery
                    If Affected > 0 Then
                        MsgBox("Record Is Successfully Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                        fillgrid3()
                    Else
                    End If
                Else
                End If
            Else
            End If
        Else
        End If
    End Sub

    Private Sub chkdelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdelete.Click
        ' Atxtset is hidden while delete mode is on, and clearing the box shows it again.
        If chkdelete.Checked = True Then
            Atxtset.Visible = False
            MsgBox("First Select The Row !!", MsgBoxStyle.OkOnly, MsgTitle)
        Else
            Atxtset.Visible = True
        End If
    End Sub

    Private Sub chkdelete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkdelete.KeyPress
        ' Enter moves focus on to the tab control TC1.
        If Asc(e.KeyChar) = 13 Then
            TC1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reloads MSF with the PAK rows for the machine code in txtcdmachine, joined to MstGen entries
    ''' of the PRODUCT GROUP list for Name and Det1Eng. Columns are 0 serial, 1 PartNo, 2 Name, 3
    ''' Type, 4 Det1Eng, 5 Qty, 6 Amount and 7 AutoNo. SelectRecordDelete relies on columns 1 and 7.
    ''' </summary>
    Private Sub fillgrid1()
        Dim line As String
        Dim dPrice As Double
        Dim autoid As Long
        ' Setting Rows to 1 drops every earlier data row, and raising it to 2 leaves one empty row
        ' to write into.
        MSF.Rows = 1
        MSF.Rows = 2
        sql = "SELECT MstMACL.PartNo, MstGen.Name, MstMACL.Type, MstGen.Det1Eng, MstMACL.Qty, MstMACL.Amount, MstMACL.AutoNo FROM MstMACL INNER JOIN MstGen ON MstMACL.PartNo = MstGen.MstID INNER JOIN MstItm ON MstMACL.CdItem = MstItm.CdItem where MstMACL.Data = 'PAK' AND MstGen.MstName = 'PRODUCT GROUP' AND MstMACL.CdItem = @CdItem"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@CdItem", txtcdmachine.Text)
        cn.Close()
        cn.Open()
        ' dr1 stays open after the loop, which is why later steps close cn before reusing it.
        dr1 = cmd.ExecuteReader
        Do While dr1.Read
            ' Column 0 gets the row index itself as a serial number.
            MSF.set_TextMatrix(MSF.Row, 0, MSF.Row.ToString)
            ' A field is written only when it is neither a single space nor DB null, otherwise its
            ' cell stays empty in the fresh row. Both tests always run because And does not
            ' short-circuit.
            If Not Convert.ToString(dr1.GetValue(0)) = " " And Not dr1.IsDBNull(0) Then
                ' PartNo is read as a 64-bit integer and turned into text on assignment to the
                ' String variable.
                line = dr1.GetInt64(0)
                MSF.set_TextMatrix(MSF.Row, 1, line.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(1)) = " " And Not dr1.IsDBNull(1) Then
                line = dr1.GetString(1)
                MSF.set_TextMatrix(MSF.Row, 2, line.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(2)) = " " And Not dr1.IsDBNull(2) Then
                line = dr1.GetString(2)
                MSF.set_TextMatrix(MSF.Row, 3, line.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(3)) = " " And Not dr1.IsDBNull(3) Then
                line = dr1.GetString(3)
                MSF.set_TextMatrix(MSF.Row, 4, line.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(4)) = " " And Not dr1.IsDBNull(4) Then
                ' Qty and Amount are read with GetDouble, which throws unless the column holds a
                ' double value.
                dPrice = dr1.GetDouble(4)
                MSF.set_TextMatrix(MSF.Row, 5, dPrice.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(5)) = " " And Not dr1.IsDBNull(5) Then
                dPrice = dr1.GetDouble(5)
                MSF.set_TextMatrix(MSF.Row, 6, dPrice.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(6)) = " " And Not dr1.IsDBNull(6) Then
                autoid = dr1.GetInt64(6)
                line = autoid.ToString
                MSF.set_TextMatrix(MSF.Row, 7, line.ToString)
            End If
            ' The grid gains one row per record before Row advances, so the gap between Rows and
            ' Row never changes. With three records, Rows goes from 2 to 5 and the last row stays
            ' blank.
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
        Loop
    End Sub

    ''' <summary>
    ''' Same load and column layout as fillgrid1, but for EQP rows into MSF1.
    ''' </summary>
    Private Sub fillgrid2()
        Dim line As String
        Dim dPrice As Double
        Dim autoid As Long
        MSF1.Rows = 1
        MSF1.Rows = 2
        sql = "SELECT MstMACL.PartNo, MstGen.Name, MstMACL.Type, MstGen.Det1Eng, MstMACL.Qty, MstMACL.Amount, MstMACL.AutoNo FROM MstMACL INNER JOIN MstGen ON MstMACL.PartNo = MstGen.MstID INNER JOIN MstItm ON MstMACL.CdItem = MstItm.CdItem where MstMACL.Data = 'EQP' AND MstGen.MstName = 'PRODUCT GROUP' AND MstMACL.CdItem = @CdItem"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@CdItem", txtcdmachine.Text)
        cn.Close()
        cn.Open()
        dr1 = cmd.ExecuteReader
        Do While dr1.Read
            MSF1.set_TextMatrix(MSF1.Row, 0, MSF1.Row.ToString)
            If Not Convert.ToString(dr1.GetValue(0)) = " " And Not dr1.IsDBNull(0) Then
                line = dr1.GetInt64(0)
                MSF1.set_TextMatrix(MSF1.Row, 1, line.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(1)) = " " And Not dr1.IsDBNull(1) Then
                line = dr1.GetString(1)
                MSF1.set_TextMatrix(MSF1.Row, 2, line.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(2)) = " " And Not dr1.IsDBNull(2) Then
                line = dr1.GetString(2)
                MSF1.set_TextMatrix(MSF1.Row, 3, line.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(3)) = " " And Not dr1.IsDBNull(3) Then
                line = dr1.GetString(3)
                MSF1.set_TextMatrix(MSF1.Row, 4, line.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(4)) = " " And Not dr1.IsDBNull(4) Then
                dPrice = dr1.GetDouble(4)
                MSF1.set_TextMatrix(MSF1.Row, 5, dPrice.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(5)) = " " And Not dr1.IsDBNull(5) Then
                dPrice = dr1.GetDouble(5)
                MSF1.set_TextMatrix(MSF1.Row, 6, dPrice.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(6)) = " " And Not dr1.IsDBNull(6) Then
                autoid = dr1.GetInt64(6)
                line = autoid.ToString
                MSF1.set_TextMatrix(MSF1.Row, 7, line.ToString)
            End If
            MSF1.Rows = MSF1.Rows + 1
            MSF1.Row = MSF1.Row + 1
        Loop
    End Sub

    ''' <summary>
    ''' Loads OTH rows into MSF2. Unlike the other two, it joins MstItm on PartNo for the item name
    ''' and takes Unit from MstMACL, with no PRODUCT GROUP filter, so column 2 holds ItemNmE and
    ''' column 4 holds Unit.
    ''' </summary>
    Private Sub fillgrid3()
        Dim line As String
        Dim dPrice As Double
        Dim autoid As Long
        MSF2.Rows = 1
        MSF2.Rows = 2
        sql = "SELECT MstMACL.PartNo, MstItm.ItemNmE, MstMACL.Type, MstMACL.Unit, MstMACL.Qty, MstMACL.Amount, MstMACL.AutoNo FROM MstMACL INNER JOIN MstItm ON MstMACL.PartNo = MstItm.CdItem where MstMACL.Data = 'OTH' AND MstMACL.CdItem = @CdItem"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@CdItem", txtcdmachine.Text)
        cn.Close()
        cn.Open()
        dr1 = cmd.ExecuteReader
        Do While dr1.Read
            MSF2.set_TextMatrix(MSF2.Row, 0, MSF2.Row.ToString)
            If Not Convert.ToString(dr1.GetValue(0)) = " " And Not dr1.IsDBNull(0) Then
                line = dr1.GetInt64(0)
                MSF2.set_TextMatrix(MSF2.Row, 1, line.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(1)) = " " And Not dr1.IsDBNull(1) Then
                line = dr1.GetString(1)
                MSF2.set_TextMatrix(MSF2.Row, 2, line.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(2)) = " " And Not dr1.IsDBNull(2) Then
                line = dr1.GetString(2)
                MSF2.set_TextMatrix(MSF2.Row, 3, line.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(3)) = " " And Not dr1.IsDBNull(3) Then
                line = dr1.GetString(3)
                MSF2.set_TextMatrix(MSF2.Row, 4, line.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(4)) = " " And Not dr1.IsDBNull(4) Then
                dPrice = dr1.GetDouble(4)
                MSF2.set_TextMatrix(MSF2.Row, 5, dPrice.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(5)) = " " And Not dr1.IsDBNull(5) Then
                dPrice = dr1.GetDouble(5)
                MSF2.set_TextMatrix(MSF2.Row, 6, dPrice.ToString)
            End If
            If Not Convert.ToString(dr1.GetValue(6)) = " " And Not dr1.IsDBNull(6) Then
                autoid = dr1.GetInt64(6)
                line = autoid.ToString
                MSF2.set_TextMatrix(MSF2.Row, 7, line.ToString)
            End If
            MSF2.Rows = MSF2.Rows + 1
            MSF2.Row = MSF2.Row + 1
        Loop
    End Sub

    ''' <summary>
    ''' The form repaints itself through FormRePaint on every Paint event.
    ''' </summary>
    Private Sub Frm110_ManufacturingMachine_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    ''' <summary>
    ''' Each panel and tab page repaints its own surface through GropboxRePaint.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub TabPage1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage1.Paint
        GropboxRePaint(TabPage1)
    End Sub

    Private Sub TabPage2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage2.Paint
        GropboxRePaint(TabPage2)
    End Sub

    Private Sub TabPage3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage3.Paint
        GropboxRePaint(TabPage3)
    End Sub

    ''' <summary>
    ''' Starts a new entry with newdata, then enables Save only when the user's Add right is
    ''' nonzero.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        newdata()
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' The mode label decides which right applies: Add in INSERT MODE, compared in upper case,
        ' and Edit otherwise. For example, an edit with URights.Edit = 0 disables Save.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        ' Without the right, the form is reset through newdata and the save is skipped, so
        ' savedata runs only when the button ends up enabled.
        If btnsave1.Enabled = False Then
            newdata()
        End If
        If btnsave1.Enabled = False Then
            Exit Sub
        End If
        savedata()
    End Sub

    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        deletedata()
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub
End Class
End Namespace
