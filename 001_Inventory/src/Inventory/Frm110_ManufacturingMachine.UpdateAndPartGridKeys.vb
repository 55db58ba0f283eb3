' Saves an edited machine item with its three part lists, and handles keyboard and mouse entry in
' the part grids. updateitem checks the English name against MstItm, calling chkdupnme only when
' the name differs from the stored one. It then rewrites the item row and, in one transaction,
' deletes the machine's MstMACL rows and reinserts every filled row of MSF, MSF1 and MSF2, tagged
' 'PAK', 'EQP' and 'OTH'. Grid cells are edited through separate text controls: a click or Enter
' on a grid picks a routine by column, and that control's Enter-key handler writes the value to
' the current cell, may look up the matching code or name, and moves to the next cell. All
' database work shares the form's cn, cmd, dr and sql fields.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm110_ManufacturingMachine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' str is used only for the name check; every write below is keyed on txtcdmachine.Text
    ''' instead. The form and grids must already hold the item being edited. newdata and fillgrid
    ''' run only when the success test at the end passes.
    ''' </summary>
    Private Function updateitem(ByVal str As String) As Boolean
        insupd = "update"
        ' Each counter keeps the affected-row count of the last command of its kind, not a running
        ' total, because each loop overwrites it.
        Dim delmachinedetailerow, delmachinedetailequiprow As Integer
        Dim insmachinedetailerow, insmachinedetailequiprow, insmachinedetailotherrow As Integer

        ' A count of 1 means this code still carries this exact name, so the name was not edited
        ' and no duplicate check is needed.
        cmd = New SqlCommand("select count(ItemNme) from MstItm where CdItem=@CdItem and ItemNme=@ItemNme", cn)
        cmd.Parameters.AddWithValue("@CdItem", str)
        cmd.Parameters.AddWithValue("@ItemNme", txtname.Text)
        ' Closing first lets Open succeed even if an earlier handler left cn open, since opening
        ' an already open SqlConnection throws while closing a closed one does nothing.
        cn.Close()
        cn.Open()
        Dim pe As Int32 = Convert.ToInt32(cmd.ExecuteScalar())

        cn.Close()
        Dim i As Boolean
        ' Example: item 57 renamed from "Lathe" to "Drill" gives pe = 0, so chkdupnme decides;
        ' keeping "Lathe" gives pe = 1 and skips that lookup.
        If pe = 1 Then
            i = True
        Else
            i = chkdupnme()
        End If
        Dim r As Integer
        ' The confirmation comes after the name check, so a duplicate-name message appears first;
        ' the prompt is still shown then, but with i False nothing is written. Answering No also
        ' leaves everything unchanged.
        If MsgBox("Are You Sure Want To Upadte", vbYesNo, MsgTitle) = vbYes Then
            If i = True Then
                ' Unit is always written as 'NOS'. Weight and size go in as the raw text box
                ' strings, so any conversion to the column types happens in SQL Server.
                sql = "update MstItm set ItemNo=@ItemNo,ItemNmE=@ItemNmE,Unit='NOS',SaleDesc=@SaleDesc,ItWeight=@ItWeight,ItSize=@ItSize,Spec1=@Spec1,Spec2=@Spec2,Spec3=@Spec3,Spec4=@Spec4,Spec5=@Spec5 where CdItem=@CdItem"
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNo", txtmachineno.Text)
                cmd.Parameters.AddWithValue("@ItemNmE", txtname.Text)
                cmd.Parameters.AddWithValue("@SaleDesc", txtsaledesc.Text)
                cmd.Parameters.AddWithValue("@ItWeight", txtweight.Text)
                cmd.Parameters.AddWithValue("@ItSize", txtsize.Text)
                cmd.Parameters.AddWithValue("@Spec1", txtspec1.Text)
                cmd.Parameters.AddWithValue("@Spec2", txtspec2.Text)
                cmd.Parameters.AddWithValue("@Spec3", txtspec3.Text)
                cmd.Parameters.AddWithValue("@Spec4", txtspec4.Text)
                cmd.Parameters.AddWithValue("@Spec5", txtspec5.Text)
                cmd.Parameters.AddWithValue("@CdItem", txtcdmachine.Text)
                cn.Close()
                cn.Open()
                ' The count of updated MstItm rows is kept here and later feeds the success test.
                delmachinedetailerow = cmd.ExecuteNonQuery()
                cn.Close()

                ' tr stays Nothing until BeginTransaction succeeds, which lets the Catch block
                ' tell whether there is anything to roll back.
                Dim tr As SqlTransaction = Nothing
                Try
                ' Delete-then-insert makes the grids the complete new part list: a row cleared or
                ' removed in a grid simply is not inserted again.
                cmd = New SqlCommand("delete from MstMACL where CdItem=@CdItem", cn)
                cmd.Parameters.AddWithValue("@CdItem", txtcdmachine.Text)
                cn.Close()
                cn.Open()
                ' Every command run on cn while this transaction is pending must have tr set on
                ' its Transaction property, otherwise SqlCommand refuses to execute; that is why
                ' each insert below assigns it.
                tr = cn.BeginTransaction()
                cmd.Transaction = tr
                delmachinedetailequiprow = cmd.ExecuteNonQuery()
                ' Row 0 is the grid header, so data starts at row 1. Rows whose column 1 is blank
                ' are skipped, and the name in column 2 is never stored.
                For r = 1 To MSF.Rows - 1
                    If MSF.TextMatrix(r, 1) <> "" Then
                        ' Grid columns map to the table as 1 PartNo, 3 Type, 4 Unit, 5 Qty, 6
                        ' Amount, with the literal tag marking which grid the row came from.
                        sql = "insert into MstMACL(CdItem,PartNo,Type,Unit,Qty,Amount,Data) Values(@CdItem,@PartNo,@Type,@Unit,@Qty,@Amount,'PAK') "
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", txtcdmachine.Text)
                        cmd.Parameters.AddWithValue("@PartNo", MSF.TextMatrix(r, 1))
                        cmd.Parameters.AddWithValue("@Type", MSF.TextMatrix(r, 3))
                        cmd.Parameters.AddWithValue("@Unit", MSF.TextMatrix(r, 4))
                        cmd.Parameters.AddWithValue("@Qty", MSF.TextMatrix(r, 5))
                        cmd.Parameters.AddWithValue("@Amount", MSF.TextMatrix(r, 6))
                        cmd.Transaction = tr
                        insmachinedetailerow = cmd.ExecuteNonQuery()
                    End If
                Next
                ' Same as the first loop, for MSF1, stored with tag 'EQP'.
                For r = 1 To MSF1.Rows - 1
                    If MSF1.TextMatrix(r, 1) <> "" Then
                        sql = "insert into MstMACL(CdItem,PartNo,Type,Unit,Qty,Amount,Data) Values(@CdItem,@PartNo,@Type,@Unit,@Qty,@Amount,'EQP') "
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", txtcdmachine.Text)
                        cmd.Parameters.AddWithValue("@PartNo", MSF1.TextMatrix(r, 1))
                        cmd.Parameters.AddWithValue("@Type", MSF1.TextMatrix(r, 3))
                        cmd.Parameters.AddWithValue("@Unit", MSF1.TextMatrix(r, 4))
                        cmd.Parameters.AddWithValue("@Qty", MSF1.TextMatrix(r, 5))
                        cmd.Parameters.AddWithValue("@Amount", MSF1.TextMatrix(r, 6))
                        cmd.Transaction = tr
                        insmachinedetailequiprow = cmd.ExecuteNonQuery()
                    End If
                Next
                ' Same again for MSF2, stored with tag 'OTH'.
                For r = 1 To MSF2.Rows - 1
                    If MSF2.TextMatrix(r, 1) <> "" Then
                        sql = "insert into MstMACL(CdItem,PartNo,Type,Unit,Qty,Amount,Data) Values(@CdItem,@PartNo,@Type,@Unit,@Qty,@Amount,'OTH') "
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", txtcdmachine.Text)
                        cmd.Parameters.AddWithValue("@PartNo", MSF2.TextMatrix(r, 1))
                        cmd.Parameters.AddWithValue("@Type", MSF2.TextMatrix(r, 3))
                        cmd.Parameters.AddWithValue("@Unit", MSF2.TextMatrix(r, 4))
                        cmd.Parameters.AddWithValue("@Qty", MSF2.TextMatrix(r, 5))
                        cmd.Parameters.AddWithValue("@Amount", MSF2.TextMatrix(r, 6))
                        cmd.Transaction = tr
                        insmachinedetailotherrow = cmd.ExecuteNonQuery()
                    End If
                Next
                ' Commit happens only after all three grids are written, so the delete and every
                ' insert succeed or fail together.
                tr.Commit()
                cn.Close()
                Catch
                ' On any error the pending delete and inserts are undone and the exception is
                ' rethrown, so the caller sees the failure and no success message or refresh
                ' follows.
                If tr IsNot Nothing Then tr.Rollback()
                cn.Close()
                Throw
                End Try

                ' Example: the item row is updated (count 1) but all grids are empty, so every
                ' insert count stays 0; the message still shows because one counter is non-zero.
                If delmachinedetailerow <> 0 Or insmachinedetailerow <> 0 Or insmachinedetailequiprow <> 0 Or insmachinedetailotherrow <> 0 Then
                    MsgBox("Data is Successful Updated !!!", MsgBoxStyle.OkOnly, MsgTitle)
                    Call newdata()
                    Call fillgrid()
                End If

            End If
        End If
    End Function
    ''' <summary>
    ''' Returns True when no MstItm row has the name in txtname, False after warning the user and
    ''' putting focus back on the name box. Because updateitem calls this only when the
    ''' code-plus-name lookup failed, any match found here belongs to a different item.
    ''' </summary>
    Private Function chkdupnme() As Boolean
        cmd = New SqlCommand("select ItemNme from MstItm where ItemNme=@ItemNme", cn)
        cmd.Parameters.AddWithValue("@ItemNme", txtname.Text)
        cn.Close()
        cn.Open()
        Dim dr As SqlDataReader
        dr = cmd.ExecuteReader
        ' Only existence matters; the first row read is enough and its value is not used.
        If dr.Read Then
            cn.Close()
            MsgBox("Name(Eng) Alrady Exists", vbOKOnly, MsgTitle)
            txtname.Focus()
            chkdupnme = False
        Else
            cn.Close()
            chkdupnme = True
        End If
    End Function
    ''' <summary>
    ''' Enter in these boxes acts like Tab, moving focus to the next control. txtspec5 has its own
    ''' handler, and txtweight is not in this list.
    ''' </summary>
    Private Sub txtname_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress, txtsaledesc.KeyPress, txtspec1.KeyPress, txtspec2.KeyPress, txtspec3.KeyPress, txtspec4.KeyPress, txtsize.KeyPress
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{tab}")
    End Sub
    ''' <summary>
    ''' go_txt and lo_txt are form-wide colors; every Enter/Leave pair below swaps a box between
    ''' them to show which one has focus.
    ''' </summary>
    Private Sub txtmachineno_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmachineno.Enter
        txtmachineno.BackColor = go_txt
    End Sub
    Private Sub txtmachineno_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmachineno.Leave
        txtmachineno.BackColor = lo_txt
    End Sub
    Private Sub txtname_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtname.Enter
        txtname.BackColor = go_txt
    End Sub
    Private Sub txtname_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtname.Leave
        txtname.BackColor = lo_txt
    End Sub
    Private Sub txtsaledesc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsaledesc.Enter
        txtsaledesc.BackColor = go_txt
    End Sub
    Private Sub txtsaledesc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsaledesc.Leave
        txtsaledesc.BackColor = lo_txt
    End Sub
    Private Sub txtweight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtweight.Enter
        txtweight.BackColor = go_txt
    End Sub
    Private Sub txtweight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtweight.Leave
        txtweight.BackColor = lo_txt
    End Sub
    Private Sub txtsize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsize.Enter
        txtsize.BackColor = go_txt
    End Sub
    Private Sub txtsize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsize.Leave
        txtsize.BackColor = lo_txt
    End Sub
    Private Sub txtspec1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec1.Enter
        txtspec1.BackColor = go_txt
    End Sub
    Private Sub txtspec1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec1.Leave
        txtspec1.BackColor = lo_txt
    End Sub
    Private Sub txtspec2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec2.Enter
        txtspec2.BackColor = go_txt
    End Sub
    Private Sub txtspec2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec2.Leave
        txtspec2.BackColor = lo_txt
    End Sub
    Private Sub txtspec3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec3.Enter
        txtspec3.BackColor = go_txt
    End Sub
    Private Sub txtspec3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec3.Leave
        txtspec3.BackColor = lo_txt
    End Sub
    Private Sub txtspec4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec4.Enter
        txtspec4.BackColor = go_txt
    End Sub
    Private Sub txtspec4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec4.Leave
        txtspec4.BackColor = lo_txt
    End Sub
    Private Sub txtspec5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec5.Enter
        txtspec5.BackColor = go_txt
    End Sub
    Private Sub txtspec5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec5.Leave
        txtspec5.BackColor = lo_txt
    End Sub

    Private Sub txtspec5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtspec5.KeyPress
        ' Enter in the last spec box moves focus to TC1 instead of tabbing onward.
        If Asc(e.KeyChar) = 13 Then TC1.Focus()
    End Sub

    ''' <summary>
    ''' While chkdelete is ticked, clicks and keys on the grid open no editor. Only Enter (13)
    ''' starts editing, and the current column picks the routine: 1 part number, 2 name, any other a
    ''' plain text box.
    ''' </summary>
    Private Sub MSF_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent
        If chkdelete.Checked = False Then
            If e.keyAscii = 13 Then
                If MSF.Col = 1 Then
                    SetATextBoxPNo()
                ElseIf MSF.Col = 2 Then
                    SetATextBox()
                Else
                    SetTextBox()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A click dispatches by column exactly like the Enter key above.
    ''' </summary>
    Private Sub MSF_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.ClickEvent
        If chkdelete.Checked = False Then
            If MSF.Col = 1 Then
                SetATextBoxPNo()
            ElseIf MSF.Col = 2 Then
                SetATextBox()
            Else
                SetTextBox()
            End If
        End If
    End Sub

    ''' <summary>
    ''' MSF1 uses its own set of routines, suffixed 1, with the same column rule.
    ''' </summary>
    Private Sub MSF1_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF1.ClickEvent
        If chkdelete.Checked = False Then
            If MSF1.Col = 1 Then
                SetATextBoxPNo1()
            ElseIf MSF1.Col = 2 Then
                SetATextBox1()
            Else
                SetTextBox1()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter on MSF1, same column dispatch as the click handler.
    ''' </summary>
    Private Sub MSF1_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF1.KeyPressEvent
        If chkdelete.Checked = False Then
            If e.keyAscii = 13 Then
                If MSF1.Col = 1 Then
                    SetATextBoxPNo1()
                ElseIf MSF1.Col = 2 Then
                    SetATextBox1()
                Else
                    SetTextBox1()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' MSF2 uses the routines suffixed 2, with the same column rule.
    ''' </summary>
    Private Sub MSF2_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF2.ClickEvent
        If chkdelete.Checked = False Then
            If MSF2.Col = 1 Then
                SetATextBoxPNo2()
            ElseIf MSF2.Col = 2 Then
                SetATextBox2()
            Else
                SetTextBox2()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter on MSF2, same column dispatch as its click handler.
    ''' </summary>
    Private Sub MSF2_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF2.KeyPressEvent
        If chkdelete.Checked = False Then
            If e.keyAscii = 13 Then
                If MSF2.Col = 1 Then
                    SetATextBoxPNo2()
                ElseIf MSF2.Col = 2 Then
                    SetATextBox2()
                Else
                    SetTextBox2()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles Enter in the part-number editor for MSF: it stores the value, fills in the name and
    ''' unit when possible, then moves on and opens the editor for the new cell.
    ''' </summary>
    Private Sub AtxtsetPNo_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtxtsetPNo.TKeyPress
        If Asc(e.KeyChar) = 13 Then

            ' The typed value is written to the grid's current cell before any check, so even an
            ' empty entry clears that cell.
            MSF.Text = AtxtsetPNo.TextBox1.Text
            ' An empty entry ends grid entry and hands focus back to TC1.
            If AtxtsetPNo.TextBox1.Text = "" Then
                TC1.Focus()
                Exit Sub
            End If
            ' The lookup only runs in part-number mode. It reads the value back from column 1 of
            ' the current row, which holds it only if that is the cell just written.
            If rbpartno.Checked = True Then
                If MSF.TextMatrix(MSF.Row, 1) <> "" Then
                    ' The part number is matched against MstId of 'PRODUCT GROUP' rows in MstGen.
                    ' Name goes to column 2 and Det1Eng to the unit column 4; no match leaves both
                    ' unchanged.
                    sql = "select Name,Det1Eng from MstGen where MstName='PRODUCT GROUP' and MstId=@MstId"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@MstId", AtxtsetPNo.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read Then
                        Dim cds As String = dr.GetString(0)
                        Dim det1eng As String = dr.GetString(1)
                        MSF.TextMatrix(MSF.Row, 2) = cds.ToString()
                        MSF.TextMatrix(MSF.Row, 4) = det1eng.ToString()
                    End If
                    cn.Close()
                Else
                    ' With no part number in column 1, the user is sent back to that cell of the
                    ' same row.
                    MsgBox("Please Enter The Item No !!", vbOKOnly, MsgTitle)
                    MSF.Row = MSF.Row
                    MSF.Col = 1
                    SetATextBoxPNo()
                    Exit Sub
                End If
            End If

            ' Navigation order is column 1, then 4 (unit), then 5 (qty), then column 1 of the next
            ' row; column 3 is never visited by this path.
            If MSF.Col = 1 Then
                MSF.Col = 4
            ElseIf MSF.Col = 4 Then
                MSF.Col = 5
            ElseIf MSF.Col = 5 Then

                ' Example: Rows = 3 (header plus rows 1 and 2), Row = 2, Col = 5: Rows becomes 4,
                ' Row 3, Col 1, so a blank row is added only when leaving the last one.
                If MSF.Row = MSF.Rows - 1 Then MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1
                MSF.Col = 1
            End If

            ' Opens the editor that matches the column just chosen.
            If MSF.Col = 1 Then
                SetATextBoxPNo()
            ElseIf MSF.Col = 2 Then
                SetATextBox()
            Else
                SetTextBox()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Name-mode counterpart of the part-number handler: a name typed for MSF is looked up to fill
    ''' in the code and unit.
    ''' </summary>
    Private Sub Atxtset_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Atxtset.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF.Text = Atxtset.TextBox1.Text
            If Atxtset.TextBox1.Text = "" Then
                ' TC1.Tag is reset to 0 whenever entry ends on an empty value and again on the
                ' move to column 5.
                TC1.Tag = 0
                TC1.Focus()
                Exit Sub
            End If
            Dim cds As Integer
            Dim det1eng As String
            ' Runs only in part-name mode, and again reads column 2 of the current row back to
            ' confirm a name is there.
            If rbpartname.Checked = True Then
                If MSF.TextMatrix(MSF.Row, 2) <> "" Then
                    ' The name is matched against 'PRODUCT GROUP' rows in MstGen; MstId is read as
                    ' a 32-bit integer and written as text into column 1, Det1Eng into column 4.
                    sql = "select MstId,Det1Eng from MstGen where MstName='PRODUCT GROUP' and name=@Name"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@Name", Atxtset.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read Then
                        cds = dr.GetInt32(0)
                        det1eng = dr.GetString(1)
                        MSF.TextMatrix(MSF.Row, 1) = cds.ToString()
                        MSF.TextMatrix(MSF.Row, 4) = det1eng.ToString()
                    End If

                    cn.Close()
                Else
                    MsgBox("Please Enter The Item Name !!", vbOKOnly, MsgTitle)
                    MSF.Row = MSF.Row
                    MSF.Col = 2
                    SetATextBox()
                    Exit Sub
                End If
            End If

            ' In name mode the order is column 2, then 4, then 5, then column 2 of the next row.
            If MSF.Col = 2 Then
                MSF.Col = 4
            ElseIf MSF.Col = 4 Then
                TC1.Tag = 0
                MSF.Col = 5
            ElseIf MSF.Col = 5 Then

                ' Adds a row only when moving past the last one, as in the part-number handler.
                If MSF.Row = MSF.Rows - 1 Then MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1
                MSF.Col = 2
            End If

            If MSF.Col = 1 Then
                SetATextBoxPNo()
            ElseIf MSF.Col = 2 Then
                SetATextBox()
            Else
                SetTextBox()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Plain text editor for the other MSF columns: Enter saves the text to the current cell and
    ''' advances.
    ''' </summary>
    Private Sub txtset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtset.KeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF.Text = txtset.Text
            ' From column 4 the cursor goes to 5. From 5 it goes to the next row, adding one when
            ' on the last row, and lands on column 1 or 2 depending on whether part-number mode is
            ' on. From any other column it stays put, and the matching editor opens again for the
            ' same cell.
            If MSF.Col = 4 Then
                MSF.Col = 5
            ElseIf MSF.Col = 5 Then

                If MSF.Row = MSF.Rows - 1 Then MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1
                If rbpartno.Checked = True Then
                    MSF.Col = 1
                Else
                    MSF.Col = 2
                End If

            End If

            If MSF.Col = 1 Then
                SetATextBoxPNo()
            ElseIf MSF.Col = 2 Then
                SetATextBox()
            Else
                SetTextBox()
            End If

        End If
    End Sub

    ''' <summary>
    ''' MSF1 version of the part-number handler; it differs only in where the lookup reads.
    ''' </summary>
    Private Sub AtxtsetPNo1_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtxtsetPNo1.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF1.Text = AtxtsetPNo1.TextBox1.Text
            If AtxtsetPNo1.TextBox1.Text = "" Then
                TC1.Focus()
                Exit Sub
            End If

            If rbpartno.Checked = True Then
                If MSF1.TextMatrix(MSF1.Row, 1) <> "" Then
                    ' Unlike MSF, MSF1 part numbers are looked up in MstItm itself, limited to
                    ' rows tagged 'EQP'. ItemNmE fills column 2 and Unit column 4.
                    sql = "select ItemNmE,Unit from MstItm where Data='EQP' and CdItem=@CdItem"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@CdItem", AtxtsetPNo1.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read Then
                        Dim cds As String = dr.GetString(0)
                        Dim det1eng As String = dr.GetString(1)
                        MSF1.TextMatrix(MSF1.Row, 2) = cds.ToString()
                        MSF1.TextMatrix(MSF1.Row, 4) = det1eng.ToString()
                    End If
                    cn.Close()
                Else
                    MsgBox("Please Enter The Item No !!", vbOKOnly, MsgTitle)
                    MSF1.Row = MSF1.Row
                    MSF1.Col = 1
                    SetATextBoxPNo1()
                    Exit Sub
                End If
            End If

            ' Same column order as MSF: 1, 4, 5, then column 1 of the next row, adding a row when
            ' leaving the last.
            If MSF1.Col = 1 Then
                MSF1.Col = 4
            ElseIf MSF1.Col = 4 Then
                MSF1.Col = 5
            ElseIf MSF1.Col = 5 Then

                If MSF1.Row = MSF1.Rows - 1 Then MSF1.Rows = MSF1.Rows + 1
                MSF1.Row = MSF1.Row + 1
                MSF1.Col = 1

            End If
            If MSF1.Col = 1 Then
                SetATextBoxPNo1()
            ElseIf MSF1.Col = 2 Then
                SetATextBox1()
            Else
                SetTextBox1()
            End If

        End If
    End Sub

    ''' <summary>
    ''' MSF1 version of the name handler: an 'EQP' item name fills in its CdItem and unit.
    ''' </summary>
    Private Sub Atxtset1_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Atxtset1.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF1.Text = Atxtset1.TextBox1.Text
            If Atxtset1.TextBox1.Text = "" Then
                TC1.Tag = 0
                TC1.Focus()
                Exit Sub
            End If
            Dim cds As Integer
            Dim det1eng As String
            If rbpartname.Checked = True Then
                If MSF1.TextMatrix(MSF1.Row, 2) <> "" Then
                    ' The name is matched on ItemNmE among MstItm rows tagged 'EQP'; when several
                    ' match, only the first row read is used.
                    sql = "SELECT CdItem, Unit FROM MstItm where Data='EQP' and ItemNmE=@ItemNmE"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@ItemNmE", Atxtset1.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read Then
                        ' CdItem is read as a 64-bit value and stored in the Integer cds before
                        ' being written as text to column 1.
                        cds = dr.GetInt64(0)
                        det1eng = dr.GetString(1)
                        MSF1.TextMatrix(MSF1.Row, 1) = cds.ToString()
                        MSF1.TextMatrix(MSF1.Row, 4) = det1eng.ToString()
                    End If

                    cn.Close()
                Else
                    MsgBox("Please Enter The Item Name !!", vbOKOnly, MsgTitle)
                    MSF1.Row = MSF1.Row
                    MSF1.Col = 2
                    SetATextBox1()
                    Exit Sub
                End If
            End If

            ' Same order as the MSF name handler: 2, 4, 5, then column 2 of the next row, with
            ' TC1.Tag reset on the move to column 5.
            If MSF1.Col = 2 Then
                MSF1.Col = 4
            ElseIf MSF1.Col = 4 Then
                TC1.Tag = 0
                MSF1.Col = 5
            ElseIf MSF1.Col = 5 Then

                If MSF1.Row = MSF1.Rows - 1 Then MSF1.Rows = MSF1.Rows + 1
                MSF1.Row = MSF1.Row + 1
                MSF1.Col = 2

            End If

            If MSF1.Col = 1 Then
                SetATextBoxPNo1()
            ElseIf MSF1.Col = 2 Then
                SetATextBox1()
            Else
                SetTextBox1()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Plain text editor for MSF1's other columns; it behaves like txtset.
    ''' </summary>
    Private Sub txtset1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtset1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF1.Text = txtset1.Text

            If MSF1.Col = 4 Then
                MSF1.Col = 5
            ElseIf MSF1.Col = 5 Then

                If MSF1.Row = MSF1.Rows - 1 Then MSF1.Rows = MSF1.Rows + 1
                MSF1.Row = MSF1.Row + 1
                ' The part-number or name choice is shared with MSF: rbpartno decides the starting
                ' column of the new row in both grids.
                If rbpartno.Checked = True Then
                    MSF1.Col = 1
                Else
                    MSF1.Col = 2
                End If


            End If
            If MSF1.Col = 1 Then
                SetATextBoxPNo1()
            ElseIf MSF1.Col = 2 Then
                SetATextBox1()
            Else
                SetTextBox1()
            End If

        End If
    End Sub


End Class
End Namespace
