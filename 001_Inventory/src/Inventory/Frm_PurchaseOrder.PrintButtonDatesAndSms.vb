' Runs a purchase-order form's print choices, item code/name lookups, saved preferences, a date
' check against the last saved order, and the queueing of an approval SMS. The lookups, date check
' and SMS code share the fields cn, cmd and dr. Before each query, cn is closed and reopened so it
' starts from a known state. po_date_check leaves its result in datestate and lastdate for the
' caller to read. Gen_SMS_String reads the SMSApproval dataset and writes through CmdCommit on
' ConCommit, which it does not open, so both must be ready before it runs.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' A Printing right of 0 disables the button and ends the click; any other value enables
        ' it. Once disabled, the button stays that way until other code enables it.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If Not btnprint1.Enabled Then Exit Sub
        ' "1" and "3" both print the order through Printhtml, differing only in the second
        ' argument (0 or 1). "2" previews and "4" calls OnlyText. Any other text does nothing.
        If cmbprint.Text = "1" Then
            Printhtml(txtpocode.Text, 0)
        ElseIf cmbprint.Text = "2" Then
            Call PrintPreveiwNew()
        ElseIf cmbprint.Text = "3" Then
            Call Printhtml(txtpocode.Text, 1)
        ElseIf cmbprint.Text = "4" Then
            OnlyText()
        End If
    End Sub
    Private Sub gridtxtitemcode_TGridCurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridtxtitemcode.TGridCurrentCellChanged
        Dim itemnm As String = ""
        Dim itemcd As String = ""
        Dim i As Integer
        ' Lookups run only after a party name is entered. Without one, insert mode prompts for it
        ' and moves focus to the party box.
        If gridpartynm.TextBox1.Text <> "" Then
            ' The row index is taken from the current cell.
            i = gridtxtitemcode.DataGridView1.CurrentCell.RowIndex
            If (i >= 0) Then
                ' A DBNull code cell ends the handler and leaves txtdesc unchanged.
                If gridtxtitemcode.DataGridView1.Rows(i).Cells(0).Value.Equals(DBNull.Value) Then
                    Exit Sub
                End If
                itemcd = gridtxtitemcode.DataGridView1.Rows(i).Cells(0).Value                                    'value of Item code
                cmd = New SqlCommand("select ItemNmE from mstitm where ItemNo=@ItemNo and mstitm.data='ITM'", cn)
                cmd.Parameters.AddWithValue("@ItemNo", itemcd)

                ' Close comes before Open because Open on an already open SqlConnection throws.
                cn.Close()
                Call cn.Open()
                dr = cmd.ExecuteReader
                ' If no item matches, itemnm stays "", so code "A001" shows as "A001 - ".
                If dr.Read Then
                    itemnm = dr.GetString(0)                                                                     'item name from item code
                End If
                cn.Close()
                txtdesc.Text = itemcd & " - " & itemnm
            End If

        Else
            If lblmode.Text = "INSERT MODE" Then
                MsgBox("Please Enter The PartyName !!!", , MsgTitle) : gridpartynm.TextBox1.Focus() : Exit Sub
            End If
        End If
    End Sub
    Private Sub gridtxtitemname_TGridCurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridtxtitemname.TGridCurrentCellChanged
        Dim itemnm As String = ""
        Dim itemcd As String = ""
        Dim i As Integer
        If gridpartynm.TextBox1.Text <> "" Then
            ' Takes the name grid's row and falls back to the code grid's row. If neither index is
            ' 0 or more, i keeps its default 0, so row 0 of the name grid is read.
            If gridtxtitemname.DataGridView1.CurrentCell.RowIndex >= 0 Then
                i = gridtxtitemname.DataGridView1.CurrentCell.RowIndex
            ElseIf gridtxtitemcode.DataGridView1.CurrentCell.RowIndex >= 0 Then
                i = gridtxtitemcode.DataGridView1.CurrentCell.RowIndex
            End If
            If (i >= 0) Then
                If gridtxtitemname.DataGridView1.Rows(i).Cells(0).Value.Equals(DBNull.Value) Then
                    Exit Sub
                End If
                itemnm = gridtxtitemname.DataGridView1.Rows(i).Cells(0).Value                                     'value of Item Name
                ' The reverse lookup by name reads only the first matching row, so a duplicated
                ' item name yields just one code.
                cmd = New SqlCommand("select ItemNo from mstitm where ItemNmE=@ItemNmE and mstitm.data='ITM'", cn)
                cmd.Parameters.AddWithValue("@ItemNmE", itemnm)

                cn.Close()
                Call cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    itemcd = dr.GetString(0)                                                                      'item Code from item Name
                End If
                cn.Close()
                txtdesc.Text = itemcd & " - " & itemnm
            End If
        Else
            If lblmode.Text = "INSERT MODE" Then
                MsgBox("Please Enter The PartyName !!!", , MsgTitle) : gridpartynm.TextBox1.Focus() : Exit Sub
            End If
        End If
    End Sub
    Private Sub gridtxtdepartment_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtdepartment.TKeyPress
        ' Enter in the department field moves input on to the party name with a prompt.
        If Asc(e.KeyChar) = Keys.Enter Then
            LBMessage.Text = "Enter The Party Name"
            gridpartynm.TextBox1.Focus()
        End If
    End Sub
    Private Sub rbdtnitemcd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbdtnitemcd.CheckedChanged
        ' Shows the item-code entry and hides the whole name grid, carrying the name grid's text
        ' into msf.
        If rbdtnitemcd.Checked = True Then
            gridtxtitemcode.TextBox1.Visible = True
            gridtxtitemname.Visible = False
            msf.Text = gridtxtitemname.TextBox1.Text
        End If
    End Sub
    Private Sub rbdtnitemnm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbdtnitemnm.CheckedChanged
        ' The mirror of the code option: shows the item-name entry, copies the code grid's text
        ' into msf and hides the code grid.
        If rbdtnitemnm.Checked = True Then
            gridtxtitemname.TextBox1.Visible = True
            msf.Text = gridtxtitemcode.TextBox1.Text
            gridtxtitemcode.Visible = False
        End If
    End Sub
    Private Sub txtsearchpono_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsearchpono.KeyPress
        ' onlynum returns a character code that replaces the typed key.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
    End Sub
    Private Sub chksaveprint_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chksaveprint.CheckedChanged
        If chksaveprint.Checked = True Then
            ' Saves the choice as "True" or "False" under section "chk", key "printchk" in the
            ' file at sPath. Setting Checked to the value it already has raises no second
            ' CheckedChanged.
            INIWrite(sPath, "chk", "printchk", "True")
            chksaveprint.Checked = True
        Else
            INIWrite(sPath, "chk", "printchk", "False")
            chksaveprint.Checked = False
        End If
    End Sub
    Public Sub SetFromToDate()
        Dim TextDate As String
        Dim StrArr() As String
        TextDate = VB6.Format(ServerDateTime, "dd/mm/yyyy")
        ' accountye is split on spaces, and parts 0 and 5 serve as the range bounds, so it needs
        ' at least six space-separated parts.
        StrArr = accountye.Split(Chr(32))

        ' If the server date falls outside that range, the pickers span the whole range. Otherwise
        ' they run from day 01 of sermon/seryear to today.
        If CDate(TextDate) < CDate(StrArr(0)) OrElse CDate(TextDate) > CDate(StrArr(5)) Then
            dtprickerfrom.Text = StrArr(0)
            dtpickerto.Text = StrArr(5)
        Else
            dtprickerfrom.Text = "01/" & sermon & "/" & seryear
            dtpickerto.Text = TextDate
        End If
    End Sub
    Public Function INIRead(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As String) As String
        Dim lpBuff As String
        ' A 1024-character buffer holds the value. GetPrivateProfileString returns how many
        ' characters it copied, and only that prefix is kept. A zero length, such as a missing key
        ' with an empty default, gives "".
        lpBuff = Space(1024)
        Dim ReturnLength As Integer
        ReturnLength = GetPrivateProfileString(SectionName, KeyName, DefaultValue, lpBuff, lpBuff.Length, INIPath)
        If ReturnLength > 0 Then
            INIRead = lpBuff.Substring(0, ReturnLength)
        Else
            INIRead = ""
        End If
        Return INIRead
    End Function
    Public Sub INIWrite(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal TheValue As String)
        Call WritePrivateProfileString(SectionName, KeyName, TheValue, INIPath)
    End Sub
    Private Sub cmbpotype_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbpotype.TextChanged
        ' An empty PO type is stored as "Indent".
        If cmbpotype.Text = "" Then
            INIWrite(sPath, "PO_Type", "Type", "Indent")
        Else
            INIWrite(sPath, "PO_Type", "Type", cmbpotype.Text)
        End If
    End Sub
    Private Sub gridtxtentno_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtentno.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            ' Enter loads the typed entry through filltextbox and hides the lookup grid. Save and
            ' delete are then disabled.
            filltextbox((gridtxtentno.TextBox1.Text))
            gridtxtentno.gridvis()
            btnsave1.Enabled = False
            btndelete1.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Batch print. The row index is read from each selected row's text, e.g. "DataGridViewRow {
    ''' Index=7 }" is 27 chars with the index at position 24; longer text holds more digits plus a
    ''' trailing space that the Integer conversion ignores; any other text gives the row's Index.
    ''' </summary>
    Private Sub Pri1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pri1.Click
        ' Sized to the selection plus one spare slot.
        Dim ST_OF_ROWS(DGV.SelectedRows.Count) As Integer
        Dim ST_OF_ROWSS(DGV.SelectedRows.Count) As Integer
        Dim j, k As Integer
        j = 1
        For i = 0 To (DGV.SelectedRows.Count - 1)
            If Convert.ToString(DGV.SelectedRows(i)).Length = 27 Then
                ST_OF_ROWS(i) = Convert.ToString(DGV.SelectedRows(i)).Substring(24, 1)
            ElseIf Convert.ToString(DGV.SelectedRows(i)).Length = 28 Then
                ST_OF_ROWS(i) = Convert.ToString(DGV.SelectedRows(i)).Substring(24, 3)
            Else
                ST_OF_ROWS(i) = DGV.SelectedRows(i).Index
            End If
        Next
        ' After the loop, i equals the selection count, so the array keeps count+1 slots. The
        ' bounds "Length - 2" skip the last slot.
        ReDim Preserve ST_OF_ROWS(i)
        For j = 0 To ST_OF_ROWS.Length - 2
            ST_OF_ROWS(j) = Convert.ToString(Convert.ToInt32(ST_OF_ROWS(j)))
            ' Column 4 of each selected row gives the value passed to Printhtml1.
            ST_OF_ROWSS(j) = DGV.Rows(ST_OF_ROWS(j)).Cells(4).Value
        Next
        ' j ends one past the last filled slot, so this array keeps the same count+1 length.
        ReDim Preserve ST_OF_ROWSS(j)
        ' cn is closed if either it is open or cn1 reports state 1 (Open), then it is reopened for
        ' Printhtml1.
        If cn.State = ConnectionState.Open Or cn1.State = 1 Then cn.Close()
        cn.Open()
        f1 = New StreamWriter("C:\Temp1\PurchaseOrder1.html")
        ' Every selected order goes into one HTML file in reverse order. With 3 rows selected, the
        ' length is 4, i runs 0 to 2 and k1 runs 2, 1, 0. A page break separates orders but does
        ' not follow the last.
        For i = 0 To ST_OF_ROWSS.Length - 2
            Dim k1 As Integer = ST_OF_ROWSS.Length - 2 - i
            Printhtml1((ST_OF_ROWSS(k1)))
            If i <> ST_OF_ROWSS.Length - 2 Then
                f1.WriteLine(" <p style = page-break-after:always> </p> ")
            End If
        Next
        f1.Close()
        ' FrmBrowser displays the file named in iERepoFileName.
        iERepoFileName = "C:\Temp1\PurchaseOrder1.html"
        FrmBrowser.Show()
    End Sub
    Public Sub po_date_check()
        Dim datestate1 As Integer
        Dim sysdate, entrydate As DateTime
        cn.Close()
        cn.Open()
        ' The check applies only when property check_date for form PO has ProValN 1. A missing row
        ' or any other value sets datestate to 2, which means no comparison was made.
        cmd = New SqlCommand("SELECT ProValN FROM MstProperty WHERE (ProNm = 'check_date') AND (ProForm = 'PO')", cn)

        dr = cmd.ExecuteReader
        If dr.Read Then
            datestate1 = Convert.ToInt32(dr.GetValue(0))
            If datestate1 = 1 Then
                cn.Close()
                Call cn.Open()
                ' Fetches the latest order marked 'C' for this branch.
                cmd = New SqlCommand("SELECT TOP 1 PODate FROM TrnPurchaseOrder where IsEditDel='C' And Branchno=@Branchno ORDER BY PODate DESC", cn)
                cmd.Parameters.AddWithValue("@Branchno", branchno.ToString)
                dr = cmd.ExecuteReader
                If dr.Read Then
                    entrydate = dr.GetDateTime(0)
                    sysdate = entrydate.Date
                    entrydate = Convert.ToDateTime(mktextboxdt.Text)
                    Dim str_date As DateTime = entrydate.Date
                    entrydate = dr.GetDateTime(0)
                    lastdate = entrydate.Date
                    ' sysdate holds the last order's date, not the system date. The result is
                    ' negative, zero or positive as that date is before, equal to or after the
                    ' entered date. lastdate keeps the same date for display.
                    datestate = DateTime.Compare(sysdate, str_date)
                    cn.Close()
                Else
                    datestate = 2
                End If
            Else
                datestate = 2
            End If
        Else
            datestate = 2
        End If
    End Sub
    Private Sub lblmode_DoubleClick(sender As Object, e As EventArgs) Handles lblmode.DoubleClick
        AllShow()
    End Sub
    Private Sub lblmode_Click(sender As Object, e As EventArgs) Handles lblmode.Click
        AllHide()
    End Sub
    Private Sub chkDeleteRow_CheckedChanged(sender As Object, e As EventArgs) Handles chkDeleteRow.CheckedChanged
        If chkDeleteRow.Checked = True Then MsgBox("Select Sr.No. and Then Press {Delete} Key", , MsgTitle)
    End Sub
    Sub Gen_SMS_String()
        ' Nothing is built or queued unless chkSendSMS is checked.
        If chkSendSMS.Checked = False Then Exit Sub
        Dim SMSPOItm As String = ""
        SMS_String = ""
        ' Builds a braced, colon-separated message with company short name, "POA", PO code, series
        ' plus number and party. Grid rows from 1 follow (row 0 is skipped), then the amount, for
        ' example "{ABC:POA:15:S15:Party:I 1:...:A500}".
        SMS_String += "{"
        SMS_String += SName
        SMS_String += ":POA"
        SMS_String += ":" & txtpocode.Text.Trim
        SMS_String += ":" & gridtxtseries.TextBox1.Text.Trim & txtpono.Text.Trim
        SMS_String += ":" & gridpartynm.TextBox1.Text.Trim

        For K As Integer = 1 To msf.Rows - 1                            'Item Details
            ' Str(K) puts a leading space before positive numbers, so the tag reads ":I 1", not
            ' ":I1".
            SMSPOItm += ":I" & Str(K) & ":" & msf.TextMatrix(K, 4).ToString & ":Q" & msf.TextMatrix(K, 14).ToString & ":" & msf.TextMatrix(K, 6).ToString & ":R" & msf.TextMatrix(K, 16).ToString
        Next
        SMS_String += SMSPOItm
        SMS_String += ":A" & txtdispamt.Text.Trim
        SMS_String += "}"
        sql = "select Other5 from mstledger where lednme=@lednme"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@lednme", gridpartynm.TextBox1.Text.Trim)
        dr = cmd.ExecuteReader

        SMSMobileNumber = ""
        SMSApprovalName = ""
        If dr.Read Then
            SMSMobileNumber = dr.Item(0).ToString
        End If

        ' When the party ledger's Other5 is empty, the first approval row in table order whose
        ' POAppLim is strictly greater than the amount is chosen. With amount 5000 and limits 1000
        ' then 10000, the second row is used. If none qualifies, name and number stay "".
        If SMSMobileNumber = "" Then

            For i = 0 To SMSApproval.Tables(0).Rows.Count - 1
                If (Val(SMSApproval.Tables(0).Rows(i).Item("POAppLim")) > Val(txtdispamt.Text)) Then

                    SMSApprovalName = NullStr(SMSApproval.Tables(0).Rows(i).Item("UserNm"))
                    SMSMobileNumber = NullStr(SMSApproval.Tables(0).Rows(i).Item("Mobile"))
                    Exit For
                End If
            Next
        Else

            ' A number from the ledger means the SMS goes to the party itself.
            SMSApprovalName = gridpartynm.TextBox1.Text
        End If

        ' Shows the message, its length and the recipient before it is queued.
        MsgBox(SMS_String & vbCr & " Character : " & SMS_String.Length & vbCr & " Send To : " & SMSApprovalName & vbCr & " Mobile : " & SMSMobileNumber, , MsgTitle)

        ' Deletes any unsent message (Status not 'Y' or null) for this company and entry, then
        ' inserts the new one with an empty status. Resaving therefore replaces a pending SMS but
        ' keeps ones already sent.
        sql = "Delete From SMS001.DBO.SendSMS Where CmpShortName=@CmpShortName and EntNo=@EntNo and EntTyp='POA' and (Status<>'Y' or Status is Null)"
        sql += vbCr & "Insert Into SMS001.DBO.SendSMS (CmpShortName,MobileNo,EntTyp,EntNo,SMSText,Rdt,Status) Values(@CmpShortName,@MobileNo,'POA',@EntNo,@SMSText,Getdate(),'')"
        CmdCommit.CommandText = sql
        CmdCommit.Connection = ConCommit
        CmdCommit.Parameters.Clear()
        CmdCommit.Parameters.AddWithValue("@CmpShortName", If(SName, ""))
        CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text)
        CmdCommit.Parameters.AddWithValue("@MobileNo", If(SMSMobileNumber, ""))
        CmdCommit.Parameters.AddWithValue("@SMSText", SMS_String)
        CmdCommit.ExecuteNonQuery()
        ' Clearing the parameters lets CmdCommit be reused without leftover values.
        CmdCommit.Parameters.Clear()
    End Sub
    Private Sub Receive_sms(ByVal sms_string As Object)

    End Sub

End Class
End Namespace
