' Handles the sale form's toolbar and its search panel. New, Save, Delete, Search, Find, Close and
' Exit each run on a click and on the Enter key. The search-order radio buttons store their
' choices in the INI file through INIWrite. newdata resets the grids and proposes the next bill
' number. savedata reserves an entry number in tempdb before inserting, or updates the sale, and
' then calls newdata. deletedata runs its changes inside one transaction on ConCommit. finddata
' builds the filtered, ordered query that findrecords receives in cmd. The shared fields sql, cmd,
' cn and dr are reused by every method, so each call replaces the command and reader that the
' previous one left behind.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data

Namespace Inventory
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Like the other order-by handlers, this writes its own key as True or False each time the
    ''' button's checked state flips.
    ''' </summary>
    Private Sub rbamt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbamt.CheckedChanged
        If rbamt.Checked = True Then
            INIWrite(sPath, "OrderBy", "Sal_Amount", "True")
        Else
            INIWrite(sPath, "OrderBy", "Sal_Amount", "False")
        End If
    End Sub
    ''' <summary>
    ''' Ascending and descending are stored as two separate keys, Sal_ASC and Sal_DESC, in the
    ''' Asc/Desc section, and each button writes only its own key.
    ''' </summary>
    Private Sub rbasc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbasc.CheckedChanged
        If rbasc.Checked = True Then
            INIWrite(sPath, "Asc/Desc", "Sal_ASC", "True")
        Else
            INIWrite(sPath, "Asc/Desc", "Sal_ASC", "False")
        End If
    End Sub

    Private Sub rbdes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbdes.CheckedChanged
        If rbdes.Checked = True Then
            INIWrite(sPath, "Asc/Desc", "Sal_DESC", "True")
        Else
            INIWrite(sPath, "Asc/Desc", "Sal_DESC", "False")
        End If
    End Sub
    Private Sub btnnew_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew.ClickEvent
        newdata()
    End Sub

    Private Sub btnsave_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.ClickEvent
        savedata()
    End Sub

    Private Sub btndelete_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete.ClickEvent
        deletedata()
    End Sub

    ''' <summary>
    ''' The click opens the search panel and runs the query at once. The Enter-key handler calls
    ''' only searchdata, so no query runs until Find is pressed.
    ''' </summary>
    Private Sub btnsearch_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch.ClickEvent
        dgvPendingOrder.Visible = False
        searchdata()
        finddata()

    End Sub

    Private Sub btnexit_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit.ClickEvent
        Me.Close()
    End Sub

    Private Sub newdata()
        ' Save stays enabled when the user has either the Edit or the Add right, and is disabled
        ' only when both are 0.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave.Enabled = False
        Else
            btnsave.Enabled = True
        End If
        ' Dropping each grid to one row and back to two clears all data rows.
        MSF.Rows = 1
        MSF.Rows = 2
        MSF1.Rows = 1
        MSF1.Rows = 2
        Call cleartextbox()
        Call codegenerate()
        ' Only committed sales (IsEditDel 'C') count, and InvNo is ordered as an integer, so "10"
        ' ranks above "9". If the top value is 41, the next bill number is 42. No rows, a null or
        ' a single space gives 1.
        sql = "Select Top 1 Invno from TrnSale Where TrnSale.IsEditDel = 'C' order by  CONVERT(integer, InvNo) Desc"
        ' Closing first lets Open succeed even when an earlier call left the shared connection
        ' open.
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        Dim h As Integer = 0
        If dr.Read Then
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                h = dr.GetValue(0)
                h = h + 1
                txtbillno.Text = h
            Else
                txtbillno.Text = 1
            End If
        Else
            txtbillno.Text = 1
        End If
        lblmode.Text = "Insert Mode"
        ' Removes this workstation's sale reservation for the current database (host_name() is the
        ' client's host name), so Save can reserve a fresh entry number.
        sql = "delete from tempdb.dbo.ins_Entno_Dup_Cheking where db='" & DbName & "' and typ='sal' and host=host_name()"
        cmd.CommandText = sql
        cmd.Connection = cn
        cn.Close()
        cn.Open()
        Dim n As Integer = cmd.ExecuteNonQuery()
        Call changegridtype("GRID_TYPE")
        Call changecommidity("COMMIDITY_TYPE")
        GridtxtPartyNm.gridvis()
        GridtxtRegCol.gridvis()
        cmbEntryType.Enabled = True
        CheckedListBox1.Items.Clear()
        dgvPendingOrder.Visible = False
        Call Flex_Data()
    End Sub

    Private Sub savedata()
        ' A trimmed text of "/  /" means only the mask separators are present and no date was
        ' typed.
        If dtpbilldt.Text.Trim = "/  /" Then
            MsgBox("Enter the Bill Date !!!")
            dtpbilldt.Focus()
            Exit Sub
        End If
        If lblmode.Text = "Insert Mode" Then
            Dim sk As Integer = 0
' Retry point. codegenerate sets txtcode, then NEw_entno returns the entry number actually
' reserved. On a mismatch the number is regenerated: mismatches one and two retry, and the third
' gives up with a message, so there are at most three attempts.
loop1:
            Call codegenerate()
            sql = "use tempdb " & vbCrLf & " exec NEw_entno 'sal'," & txtcode.Text & ",'" & DbName & "' "
            cmd.CommandText = sql
            cmd.Connection = cn
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                If dr.Item(0) <> txtcode.Text Then
                    sk = sk + 1
                    If sk < 3 Then GoTo loop1
                    MsgBox("Please try after sometime")
                    Exit Sub
                Else
                    ' The insert runs only once the reserved number matches txtcode. Afterwards
                    ' this host's reservation row is deleted.
                    insertproc()
                    sql = "delete from tempdb.dbo.ins_Entno_Dup_Cheking where db='" & DbName & "' and typ='sal' and host=host_name()"
                    cmd.CommandText = sql
                    cmd.Connection = cn
                    cn.Close()
                    cn.Open()
                    Dim n As Integer = cmd.ExecuteNonQuery()
                End If
            End If
        Else
            ' Edit mode takes one of two update paths, depending on whether the bill number still
            ' equals bno.
            If bno = txtbillno.Text Then
                updateproc1()
            Else
                updateproc()
            End If
        End If
        ' Every save that reaches this point resets the form to Insert Mode with the next bill
        ' number.
        newdata()
    End Sub
    Private Sub searchdata()
        Panel6.Visible = True
        g = 1
        o = 1
        lblmode.Text = "Edit Mode"
        ' A Work Order sale opened for search cannot be saved.
        If cmbEntryType.Text = "Work Order" Then btnsave.Enabled = False

        Panel6.Top = Panel7.Top
        Panel6.Left = Panel7.Left
        Panel7.Visible = False
        MSF1.Rows = 1
        MSF1.Rows = 2
        cmbcomd.SelectedIndex = -1
        cmbcashcredit.Text = "CREDIT"
        Call changegridtype("GRID_TYPE")
        ' cmbSaltype is forced to REGULAR and ss is fixed to "RL", so this command filters on
        ' regular sales only. t is "R" for CREDIT and "C" otherwise.
        cmbSaltype.SelectedItem = "REGULAR"
        Dim t As String
        Dim ss As String = "RL"
        If cmbSaltype.Text <> "" Then
            If cbcashcredit.Checked = True Then
                If cmbcashcredit.Text = "CREDIT" Then
                    t = "R"
                Else
                    t = "C"
                End If
                cmd = New SqlCommand("select EntNo,PTyp,InvNo,InvDt,PartyNm,CCtyp,cbSalTyp,NtWt,Ta15,AssVal from TrnSale where TrnSale.cbSalTyp = '" & ss & "' and TrnSale.CCtyp = '" & t & "' order by InvDt,InvNo", cn)
            Else

                cmd = New SqlCommand("select EntNo,PTyp,InvNo,InvDt,PartyNm,CCtyp,cbSalTyp,NtWt,Ta15,AssVal from TrnSale where TrnSale.cbSalTyp = '" & ss & "'  order by InvDt,Invno", cn)
            End If
        Else
            MsgBox("Please Enter The Sale Type !!", MsgBoxStyle.OkOnly, MsgTitle)
        End If
    End Sub

    ''' <summary>
    ''' Runs only in Edit Mode and after the user answers Yes. The header is marked 'D' with the
    ''' user, server time and host, but the line rows are deleted outright. Equipment links are
    ''' cleared when EnggOff is 0, Work Order quantities go back to the work order lines, and ledger
    ''' rows are removed. A failure in any step rolls back all of them.
    ''' </summary>
    Private Sub deletedata()
        If lblmode.Text = "Edit Mode" Then
            If MsgBox("Are You Sure You Want To Delete Record !!", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If ConCommit.State = ConnectionState.Closed Then
                    ConCommit.Open()
                End If
                Trans = ConCommit.BeginTransaction
                CmdCommit.Transaction = Trans

                Try
                    CmdCommit.CommandText = "Update TrnSale set IsEditDel='D' ,DelCdUser='" & UserCode.ToString & _
                                             "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' where Entno='" & CdNo & "'"
                    CmdCommit.Connection = ConCommit
                    k = CmdCommit.ExecuteNonQuery()

                    CmdCommit.CommandText = "Delete from TrnSaleL where EntNo='" & CdNo & "'"
                    CmdCommit.Connection = ConCommit
                    j = CmdCommit.ExecuteNonQuery()
                    If EnggOff = 0 Then
                        CmdCommit.CommandText = "Update TrnEQP Set cdSale ='' Where cdSale='" & CdNo & "'"
                        CmdCommit.Connection = ConCommit
                        CmdCommit.ExecuteNonQuery()
                    End If
                    ' The loop skips header row 0 and the last grid row.
                    For f = 1 To MSF.Rows - 2
                        If cmbEntryType.Text = "Work Order" Then
                            ' The item-code lookup runs on cn, outside the transaction, and each
                            ' row opens and closes that connection.
                            cmd = New SqlCommand("select CdItem from MstItm where ItemNme=@ItemNme", cn)
                            cmd.Parameters.AddWithValue("@ItemNme", MSF.TextMatrix(f, 4))
                            cn.Open()
                            dr = cmd.ExecuteReader
                            Dim itemcd As String = ""
                            If dr.Read Then
                                itemcd = dr.Item(0).ToString
                            End If
                            cn.Close()
                            Dim qty As Double = Val(MSF.TextMatrix(f, 22))
                            Dim entno As Integer = MSF.TextMatrix(f, 42)

                            If itemcd <> "" Then
                            ' For example, qty 5, entry 12 and item code 301 build "PendQty =
                            ' (PendQty+5) WHERE Entno = 12 AND CdItem = 301". A name with no item
                            ' code leaves the work order untouched.
                            sql = "Update TrnWorkOrderL set PendQty = (PendQty+" & qty & ") " + _
                            "WHERE Entno = " & entno & " AND CdItem = " & itemcd & ""
                            CmdCommit.CommandText = sql
                            CmdCommit.Connection = ConCommit
                            CmdCommit.ExecuteNonQuery()
                            End If
                        End If

                    Next

                    ' The delete covers the three ledger entry types Sal, Scr and Sdr, and runs
                    ' only when matching rows exist.
                    sql = "If exists (Select Entno From TrnLedger Where Entno= '" & CdNo & "' and (Etyp='Sal' Or Etyp='Scr' Or Etyp='Sdr')) Delete From TrnLedger Where Entno= '" & CdNo & "' and (Etyp='Sal' Or Etyp='Scr' Or Etyp='Sdr')"
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    CmdCommit.ExecuteNonQuery()
                    Trans.Commit()
                    MsgBox("Record Is Successfully Deleted !!")
                    Call cleartextbox()
                    Call codegenerate()
                    MSF.Rows = 1
                    MSF.Rows = 2
                    lblmode.Text = "Insert Mode"
                    Call changegridtype("GRID_TYPE")
                    Call changecommidity("COMMIDITY_TYPE")
                    GridtxtPartyNm.Height = GridtxtPartyNm.TextBox1.Height
                    GridtxtSalHead.Height = GridtxtSalHead.TextBox1.Height
                    GridtxtRegCol.Height = GridtxtRegCol.TextBox1.Height
                Catch ex As Exception
                    ' Rollback is tried only while the transaction still holds a connection. A
                    ' failed rollback shows its own message before the general failure message.
                    Try
                        If Trans.Connection IsNot Nothing Then
                            Trans.Rollback()
                        End If
                    Catch exSql As SqlException
                        If Trans.Connection IsNot Nothing Then
                            MsgBox("An exception of type " & exSql.GetType.ToString() & " was encountered while attempting to roll back the transaction.")
                        End If
                    End Try
                    MsgBox("Data Not Deleted " & Chr(13) & "An exception of type " & ex.GetType.ToString() & " was encountered while Deleting the data.")
                Finally
                    ' The Finally block closes ConCommit after both commit and rollback, so the
                    ' next delete reopens it at the State check.
                    CmdCommit.Dispose()
                    ConCommit.Close()
                    Trans.Dispose()
                End Try
            End If
        End If
        ' The grid reloads even when the user answered No or the form was not in Edit Mode.
        Call Flex_Data()
    End Sub

    Private Sub btnnew_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxJeweledBut.__JeweledButton_KeyPressEvent) Handles btnnew.KeyPressEvent
        ' Enter (code 13) on each toolbar button does the same as clicking it. The one exception
        ' is Search, which skips finddata.
        If e.keyAscii = 13 Then
            Call newdata()
        End If
    End Sub

    Private Sub btnsave_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxJeweledBut.__JeweledButton_KeyPressEvent) Handles btnsave.KeyPressEvent
        If e.keyAscii = 13 Then Call savedata()
    End Sub

    Private Sub btndelete_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxJeweledBut.__JeweledButton_KeyPressEvent) Handles btndelete.KeyPressEvent
        If e.keyAscii = 13 Then Call deletedata()
    End Sub

    Private Sub btnsearch_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxJeweledBut.__JeweledButton_KeyPressEvent) Handles btnsearch.KeyPressEvent
        If e.keyAscii = 13 Then
            searchdata()
        End If
    End Sub

    Private Sub btnexit_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxJeweledBut.__JeweledButton_KeyPressEvent) Handles btnexit.KeyPressEvent
        If e.keyAscii = 13 Then Me.Close()
    End Sub

    Private Sub btnfind_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind.ClickEvent
        Call finddata()
    End Sub

    Private Sub btnclose_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.ClickEvent
        Call closepanel()
    End Sub

    Private Sub finddata()
        Dim s As String
        ' The "dd/mmm/yyyy" format writes the day, a three-letter month and a four-digit year into
        ' the date filter.
        Dim frmDate As String = VB6.Format(dtpfrom.Value.Date, "dd/mmm/yyyy")
        Dim toDate As String = VB6.Format(dtpto.Value.Date, "dd/mmm/yyyy")
        Dim saleTypeCode As String = ""
        Dim amtOp As String = "="
        Dim amtValue As Decimal = 0
        lblassval.Text = "0"
        ' The left join keeps sales that have no ledger row, with a null name. "1=1" lets every
        ' filter below start with And.
        sql = " SELECT TrnSale.EntNo,TrnSale.PTyp,TrnSale.InvNo,TrnSale.InvDt, MstLedger.LedNme AS LedNme, TrnSale.CCtyp,TrnSale.cbSalTyp,TrnSale.NtWt,TrnSale.Ta15,TrnSale.AssVal " & _
        "FROM TrnSale LEFT OUTER JOIN " & _
       " MstLedger ON TrnSale.CdLed = MstLedger.CdLed where TrnSale.IsEditDel='C' and 1=1"

        If chkdate.Checked = True Then
            ' When both dates are empty the message appears, but the query still runs without a
            ' date filter.
            If dtpfrom.Text = "" And dtpto.Text = "" Then
                MsgBox("First Insert The From & To Date !!! ")
            Else
                sql = sql + " And InvDt BETWEEN " & "'" & frmDate & "'" & " AND " & "'" & toDate & "'"
            End If
        End If
        ' FOOD, REGULAR and PESTISIDE map to FD, RL and PD. Any other non-empty text filters on an
        ' empty code.
        If cmbSaltype.Text = "FOOD" Then
            saleTypeCode = "FD"
        ElseIf cmbSaltype.Text = "REGULAR" Then
            saleTypeCode = "RL"
        ElseIf cmbSaltype.Text = "PESTISIDE" Then
            saleTypeCode = "PD"
        End If
        If cmbSaltype.Text <> "" Then
            sql = sql & " And TrnSale.cbSalTyp = '" & saleTypeCode & "'"
        End If
        If Gridtxtparty.TextBox1.Text <> "" Then
            sql = sql & " And MstLedger.LedNme = '" & Replace(Gridtxtparty.TextBox1.Text, "'", "''") & "'"
        End If
        If txtinvoiceno.Text <> "" Then
            sql = sql & " And TrnSale.InvNo = '" & Replace(txtinvoiceno.Text, "'", "''") & "'"
        End If
        If cmbcashcredit.Text = "CREDIT" Then
            s = "R"
        Else
            s = "C"
        End If
        ' The cash/credit code is applied only while its checkbox is ticked.
        If cbcashcredit.Checked = True Then
            sql = sql & " And  TrnSale.CCtyp = '" & s & "'"
        End If
        If cbamt.Checked = True Then
            ' Operator parsing: "<=500" takes "<", sees "=" next, and becomes "<=" with 500.
            ' "<>500" becomes "<>". ">" alone fails the length test. "=500" falls to the plain
            ' branch, where parsing fails and the message appears.
            If txtamount.Text.StartsWith("<") Or txtamount.Text.StartsWith(">") Then
                If txtamount.Text.Length < 2 Then
                    MsgBox("Enter Amount", MsgBoxStyle.OkOnly, MsgTitle)
                    txtamount.Focus()
                    Exit Sub
                Else
                    Dim amtText As String = txtamount.Text
                    amtOp = amtText.Substring(0, 1)
                    amtText = amtText.Substring(1)
                    If amtText.StartsWith("=") Or (amtOp = "<" And amtText.StartsWith(">")) Then
                        amtOp = amtOp & amtText.Substring(0, 1)
                        amtText = amtText.Substring(1)
                    End If
                    ' With the invariant culture and AllowThousands, "1,200.50" parses as 1200.50.
                    If Not Decimal.TryParse(amtText.Trim(), Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowThousands, Globalization.CultureInfo.InvariantCulture, amtValue) Then
                        MsgBox("Enter Amount", MsgBoxStyle.OkOnly, MsgTitle)
                        txtamount.Focus()
                        Exit Sub
                    End If
                    ' The operator can only be <, >, <=, >= or <>. The amount itself goes in as
                    ' the @Amount parameter.
                    sql = sql & " and TrnSale.Ta15 " & amtOp & " @Amount"
                End If
            Else
                If txtamount.Text.Length < 1 Then
                    MsgBox("Enter Amount", MsgBoxStyle.OkOnly, MsgTitle)
                    txtamount.Focus()
                    Exit Sub
                Else
                    If Not Decimal.TryParse(txtamount.Text.Trim(), Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowThousands, Globalization.CultureInfo.InvariantCulture, amtValue) Then
                        MsgBox("Enter Amount", MsgBoxStyle.OkOnly, MsgTitle)
                        txtamount.Focus()
                        Exit Sub
                    End If
                    sql = sql & " and TrnSale.Ta15=@Amount"
                End If
            End If
        End If
        ' Orders by party, by date then numeric bill number, by numeric bill number alone, or by
        ' amount. Date then bill number is the default.
        sql = sql + " Order By "
        If rbparty.Checked = True Then
            sql = sql + "MstLedger.LedNme"
        ElseIf rbbilldate.Checked = True Then
            sql = sql + "TrnSale.InvDt,convert(integer,TrnSale.InvNo)"
        ElseIf rbbillno.Checked = True Then
            sql = sql + "convert(integer,TrnSale.InvNo)"
        ElseIf rbamt.Checked = True Then
            sql = sql + "TrnSale.Ta15"
        Else
            sql = sql + "TrnSale.InvDt,convert(integer,TrnSale.InvNo) "
        End If
        ' Desc attaches to the last sort key only, so the date ordering sorts dates ascending and
        ' bill numbers descending within each date.
        If rbdes.Checked = True Then
            sql = sql + " Desc"
        End If
        cmd = New SqlCommand(sql, cn)
        ' The parameter is added only when the amount filter added @Amount to the text. cmd is
        ' then handed to findrecords.
        If cbamt.Checked = True Then
            cmd.Parameters.AddWithValue("@Amount", amtValue)
        End If
        Call findrecords()
    End Sub

    ''' <summary>
    ''' Swaps back to Panel7 and clears the search fields, checkboxes and result grid.
    ''' </summary>
    Private Sub closepanel()
        Panel6.Visible = False
        Panel7.Visible = True
        txtinvoiceno.Text = ""
        Gridtxtparty.TextBox1.Text = ""
        chkinvno.Checked = False
        chkparty.Checked = False
        DGV.Rows.Clear()
        changecommidity("COMMIDITY_TYPE")
    End Sub

    Private Sub btnfind_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxJeweledBut.__JeweledButton_KeyPressEvent) Handles btnfind.KeyPressEvent
        If e.keyAscii = 13 Then Call finddata()
    End Sub

    Private Sub btnclose_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxJeweledBut.__JeweledButton_KeyPressEvent) Handles btnclose.KeyPressEvent
        If e.keyAscii = 13 Then Call closepanel()
    End Sub

    Private Sub txtlrno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtlrno.KeyPress

        If Asc(e.KeyChar) = 13 Then
            gridtxtDepartment.Focus()
        End If

    End Sub

    Private Sub cbSaletype_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbSaletype.KeyPress

        ' Enter goes to the first address line while it is empty, and otherwise to txtbook.
        If Asc(e.KeyChar) = 13 Then
            If txtadd1.Text = "" Then
                txtadd1.Focus()
            Else
                txtbook.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' This button saves exactly as the toolbar Save does.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call savedata()
    End Sub

    Private Sub txtPassingAmt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassingAmt.GotFocus
        If lblmode.Text = "Insert Mode" Then

        End If
    End Sub

    Private Sub txtPassingAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPassingAmt.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Enter goes to gridtxtJVAc when Panel9 is shown. Otherwise a Tab moves to the next
            ' control.
            If Panel9.Visible = True Then
                gridtxtJVAc.Focus()
            Else
                SendKeys.Send("{Tab}")
            End If
        End If
    End Sub

End Class
End Namespace
