' Handles keyboard-driven entry and printing of an equipment's material list on this form.
' Pressing Enter on Button2 checks that the foot and set values are filled in, then shows Panel2
' with an emptied grid. Focus then moves from the equipment number to Btnshow, which runs
' Button5_Click. Grid column 5 is edited through the txtset3 box, which SetTextBox3 brings up.
' Printing copies the grid rows into a temp table, defines the report columns in R_Set1 and
' exports in the format named in ComboBox2.
Namespace Inventory
Partial Public Class Frm115_EquipmentMaster_Calculation
    Inherits System.Windows.Forms.Form

    Private Sub Button2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Button2.KeyPress
        If Asc(e.KeyChar) = 13 Then

            If TxtFoot.Text = "" Then
                MsgBox("Please Enter the Foot Value!!", MsgBoxStyle.Information, MsgTitle)
                TxtFoot.Focus() : Exit Sub
            End If
            If txts.Text = "" Then
                MsgBox("Please Enter the Set Value!!", MsgBoxStyle.Information, MsgTitle)
                txts.Focus() : Exit Sub
            End If
            Panel2.Top = 147 : Panel2.Left = -1 : Panel2.Visible = True
            ' Setting Rows to 1 and then to 2 drops every earlier data row, leaving row 0 and a
            ' single empty row.
            MSFCAL.Rows = 1 : MSFCAL.Rows = 2 : lblEqpName.Text = "" : txteqpno.Text = "" : txteqpno.Focus()

        End If
    End Sub

    Private Sub txteqpno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txteqpno.KeyPress
        If Asc(e.KeyChar) = 13 Then Btnshow.Focus()
    End Sub

    Private Sub Button5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Btnshow.KeyPress
        ' Calls Button5_Click directly, passing the KeyPress arguments as its EventArgs.
        If Asc(e.KeyChar) = 13 Then Button5_Click(sender, e)
    End Sub

    Private Sub txtset3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtset3.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Writes the edited text into the grid's current cell before any move.
            MSFCAL.Text = txtset3.Text
            If MSFCAL.Col = 5 Then
                ' Rows - 2 is the last row treated as data, the same bound the print loop uses.
                ' For example, with Rows = 5, entering a value on row 3 sends focus to Btnsave
                ' instead of moving down.
                If MSFCAL.Row = MSFCAL.Rows - 2 Then
                    Btnsave.Focus() : Exit Sub
                Else
                    MSFCAL.Row = MSFCAL.Row + 1
                End If
            End If
            ' Reopens the editor on the cell that is now current, which is the next row when the
            ' edit was in column 5.
            SetTextBox3()
        End If
    End Sub

    Private Sub txtset3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset3.Leave
        ' Hides the floating editor once focus leaves it, so it no longer covers the grid.
        txtset3.Visible = False
    End Sub

    Private Function QuoteSql(ByVal value As String) As String
        ' Doubles each single quote so a value stays one SQL literal. For example, O'Ring becomes
        ' O''Ring.
        Return Replace(value, "'", "''")
    End Function

    Private Sub btnprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint.Click
        ' The button stays disabled for users whose printing right is 0.
        btnprint.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint.Enabled = False Then Exit Sub
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If rs.EOF Then MsgBox(" Record Not Found ", MsgBoxStyle.Critical) : rs.Close() : Exit Sub
        ' t1 carries the company name into the report headings.
        t1 = rs.Fields("CmpNme").Value
        rs.Close()
        t5 = lblEqpName.Text & " Material List"
        hfqry = ""
        ' Rows from earlier prints are cleared first so they cannot mix into this list.
        hfqry = "Delete from Tempdb.dbo.Rpt_RM_Item"
        cn1.Execute(hfqry)
        ' Row 0 is the header and row Rows - 1 is excluded. Column 5 is stored as Qty, column 6 as
        ' Data, and column 4 is not copied.
        For i = 1 To MSFCAL.Rows - 2
            hfqry = "INSERT INTO Tempdb.dbo.Rpt_RM_Item (PartNo, ItemNm, Unit, Qty, Data ) values('" & QuoteSql(MSFCAL.TextMatrix(i, 1)) & "','" & QuoteSql(MSFCAL.TextMatrix(i, 2)) & "','" & QuoteSql(MSFCAL.TextMatrix(i, 3)) & "','" & QuoteSql(MSFCAL.TextMatrix(i, 5)) & "','" & QuoteSql(MSFCAL.TextMatrix(i, 6)) & "')"
            cn1.Execute(hfqry)
        Next i
        hfqry = "SELECT PartNo, ItemNm, Unit, Qty FROM Tempdb.dbo.Rpt_RM_Item  order by itemnm"
        rs.Open(hfqry, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If rs.EOF Then MsgBox("Record Not Found ", MsgBoxStyle.Critical, MsgTitle) : rs.Close() : Exit Sub
        ' The column layout for EQPMLRPT is rebuilt on each print. It is then read back ordered by
        ' AutoNo, which gives the insert order of PartNo, ItemNm, Unit and Qty.
        cn1.Execute("Delete From R_Set1 where reportName='EQPMLRPT'")
        Inst_RSet1("PartNo", "Item NO", 10, 1, "T", "L", 1, "", "", "", "", "", "", "", "", "EQPMLRPT", "N", "")
        Inst_RSet1("ItemNm", "ITEM NAME", 35, 1, "T", "L", 1, "", "", "", "", "", "", "", "", "EQPMLRPT", "N", "")
        Inst_RSet1("Unit", "UNIT", 5, 1, "T", "L", 1, "", "", "", "", "", "", "", "", "EQPMLRPT", "N", "")
        Inst_RSet1("Qty", "QTY", 10, 1, "N", "R", 1, "0.000", "", "", "", "", "", "", "", "EQPMLRPT", "N", "")
        sql = "select * from R_set1 where reportname='EQPMLRPT' Order by AutoNo"
        rs1.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If rs1.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs1.Close() : rs.Close() : Exit Sub
        End If
        ks002Lib.Set_Repot_Format(rs1)
        iERepoFileName = "C:\Temp1\2.html"
        ServerDate()
        ' If ComboBox2 holds any other text, nothing is exported, but both recordsets are still
        ' closed.
        If ComboBox2.Text = "WIN" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8.0F, "L")
            FrmBrowser.PL = "L"
            FrmBrowser.Show()
        ElseIf ComboBox2.Text = "DOS" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            ' dpnt.exe receives the text file path, followed by its extra comma-separated
            ' arguments.
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
        ElseIf ComboBox2.Text = "EXCEL" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
        End If
        rs1.Close() : rs.Close()
        Exit Sub
    End Sub

    Private Sub MSFCAL_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSFCAL.ClickEvent
        If MSFCAL.Col = 5 Then SetTextBox3()
    End Sub

    Private Sub MSFCAL_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSFCAL.KeyPressEvent
        If MSFCAL.Col = 5 Then SetTextBox3()
    End Sub
End Class
End Namespace
