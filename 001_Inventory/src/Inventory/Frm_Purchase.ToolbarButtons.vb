' Handles the purchase form's toolbar and search panel. Sort radio buttons store the chosen column
' and direction in an INI file. The New, Save, Delete, Search, Find, Close and Exit buttons send
' both a click and an Enter key press to one shared routine. Save checks for a duplicate party
' bill number, then in insert mode reserves an entry number through a tempdb procedure before
' inserting; delete marks the header deleted and removes its lines and ledger rows in one
' transaction. Search switches the form to edit mode, and finddata builds a filtered, ordered
' query that findrecords runs.
#Region " Imports "
Imports System
Imports System.Data.SqlClient
Imports System.Data
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Text
Imports System.Windows.Forms
#End Region

Namespace Inventory
Partial Public Class Frm_Purchase
    Inherits System.Windows.Forms.Form

#Region " Options Variables Decalration "

#End Region

    ''' <summary>
    ''' Each sort radio button writes its own key under the OrderBy section as True or False. When
    ''' buttons share a group, one change fires two handlers: one writes False for the old choice
    ''' and one writes True for the new one.
    ''' </summary>
    Private Sub rbbilldate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbbilldate.CheckedChanged
        If rbbilldate.Checked = True Then
            INIWrite(sPath, "OrderBy", "Pur_billdate", "True")
        Else
            INIWrite(sPath, "OrderBy", "Pur_billdate", "False")
        End If
    End Sub

    Private Sub rbbillno_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbbillno.CheckedChanged
        If rbbillno.Checked = True Then
            INIWrite(sPath, "OrderBy", "Pur_billno", "True")
        Else
            INIWrite(sPath, "OrderBy", "Pur_billno", "False")
        End If
    End Sub

    Private Sub rbamt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbamt.CheckedChanged
        If rbamt.Checked Then
            INIWrite(sPath, "OrderBy", "Pur_Amount", "True")
        Else
            INIWrite(sPath, "OrderBy", "Pur_Amount", "False")
        End If
    End Sub

    ''' <summary>
    ''' Ascending and descending are stored as two separate keys under Asc/Desc. finddata reads only
    ''' rbdes, adding Desc when it is checked.
    ''' </summary>
    Private Sub rbasc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbasc.CheckedChanged
        If rbasc.Checked = True Then
            INIWrite(sPath, "Asc/Desc", "Pur_ASC", "True")
        Else
            INIWrite(sPath, "Asc/Desc", "Pur_ASC", "False")
        End If
    End Sub

    Private Sub rbdes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbdes.CheckedChanged
        If rbdes.Checked = True Then
            INIWrite(sPath, "Asc/Desc", "Pur_DESC", "True")
        Else
            INIWrite(sPath, "Asc/Desc", "Pur_DESC", "False")
        End If
    End Sub

#Region " Mangesent BTN's Click Event "

    Private Sub btnnew_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew.ClickEvent
        newdata()
    End Sub

    Private Sub btnsave_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.ClickEvent
        SaveData()
    End Sub

    Private Sub btndelete_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete.ClickEvent
        deletedata()
    End Sub

    ''' <summary>
    ''' Search first prepares edit mode and the search panel, then runs finddata at once with
    ''' whatever filters are currently set.
    ''' </summary>
    Private Sub btnsearch_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch.ClickEvent

        searchdata()
        finddata()
    End Sub

    Private Sub btnexit_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit.ClickEvent
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resets the form for a fresh entry. Save is enabled only when the user's Add right is
    ''' non-zero. The grids are cut back, the text boxes are cleared and a new code is generated.
    ''' Any entry-number reservation rows this host holds in tempdb for this database's purchases
    ''' are removed before the next save reserves one.
    ''' </summary>
    Private Sub newdata()
        If URights.Add = 0 Then
            btnsave.Enabled = False
        Else
            btnsave.Enabled = True
        End If
        ' Setting Rows to 1 and then to 2 discards every row past the first and leaves one blank
        ' row to type into.
        MSF.Rows = 1
        MSF.Rows = 2
        MSF1.Rows = 1
        MSF1.Rows = 2
        Call cleartextbox()
        Call codegenerate()
        sql = "delete from tempdb.dbo.ins_Entno_Dup_Cheking where db='" & DbName & "' and typ='pur' and host=host_name()"
        cmd.CommandText = sql
        cmd.Connection = cn
        ' The shared connection is closed before opening because SqlConnection.Open throws when
        ' the connection is already open.
        cn.Close()
        cn.Open()
        Dim i As Integer = cmd.ExecuteNonQuery
        lblmode.Text = "INSERT MODE"
        Call changegridtype("GRID_TYPE")
        Call changecommidity("COMMIDITY_TYPE")
        GridtxtPartyNm.gridvis()
        GridtxtRegCol.gridvis()
        Call Flex_Data()
    End Sub

    ''' <summary>
    ''' Runs in three stages: duplicate bill check, bill date check, then insert or update. In
    ''' insert mode, any active (IsEditDel='C') purchase from the same party with the same trimmed
    ''' invoice number counts as a duplicate. In edit mode a match counts only when its Entno
    ''' differs from CdNo, so saving the record being edited again is allowed.
    ''' </summary>
    Private Sub SaveData()

        cmd = New SqlCommand("Select ltrim(rtrim(InvNo)),Entno from TrnPur where TrnPur.IsEditDel='C' And PartyNm=@PartyNm And ltrim(rtrim(Invno)) = @InvNo", cn)
        cmd.Parameters.AddWithValue("@PartyNm", GridtxtPartyNm.TextBox1.Text.Trim)
        cmd.Parameters.AddWithValue("@InvNo", txtbillno.Text.Trim)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        f = 0
        Do While dr.Read

            If lblmode.Text = "INSERT MODE" Then
                If dr.GetString(0) = txtbillno.Text.Trim Then
                    f = 1
                    Exit Do
                End If
            ElseIf lblmode.Text = "EDIT MODE" Then
                ' For example, editing entry 15 with bill A1 passes when entry 15 is the only row
                ' with A1, but fails if entry 16 also has A1.
                If (dr.GetString(0) = txtbillno.Text.Trim And dr.GetValue(1) <> CdNo) Then
                    f = 1
                    Exit Do
                End If
            End If
        Loop

        cn.Close()
        cmd.Parameters.Clear()
        If f = 1 Then                   'Check if Bill no already exists
            MsgBox("Party Bill No Is Already Exist !!!", MsgBoxStyle.OkOnly, MsgTitle)
            cn.Close()
            txtbillno.Focus()
            Exit Sub
        End If

        ' Text made only of the date separators is treated as an empty bill date.
        If dtpbilldt.Text.Trim = "/  /" Then
            MsgBox("Enter the Bill Date !!!")
            dtpbilldt.Focus()
            Exit Sub
        End If
        If lblmode.Text = "INSERT MODE" Then
            Dim count As Integer = 0

            ' Reserves an entry number. codegenerate proposes txtcode, NEw_entno is asked for it,
            ' and the insert runs only when the procedure returns that same number. Any other
            ' answer counts as a collision, so the loop generates a new code and tries again.
            ' After the third mismatch, when count reaches 3, it gives up with a message. If the
            ' procedure returns no row, the loop ends without inserting.
            Do While (True)
                Call codegenerate()
                sql = "use tempdb " & vbCrLf & " exec NEw_entno 'pur'," & txtcode.Text & ",'" & DbName & "' "
                cmd.CommandText = sql
                cmd.Connection = cn
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If dr(0) = txtcode.Text Then
                        insertproc()
                        ' After a successful insert, this host's reservation row is cleared, just
                        ' as newdata does.
                        sql = "delete from tempdb.dbo.ins_Entno_Dup_Cheking where db='" & DbName & "' and typ='pur' and host=host_name()"
                        cmd.CommandText = sql
                        cmd.Connection = cn
                        cn.Close()
                        cn.Open()
                        Dim i As Integer = cmd.ExecuteNonQuery
                        Exit Do
                    Else
                        count = count + 1
                        If count > 2 Then
                            MsgBox("Please try after sometime")
                            Exit Sub
                        End If
                    End If
                Else
                    Exit Do
                End If
            Loop

        Else
            ' In edit mode, updateproc1 runs when the bill number still equals bno, and updateproc
            ' runs when it has been changed.
            If bno = txtbillno.Text Then
                updateproc1()
            Else
                updateproc()
            End If
        End If
        Call Flex_Data()
    End Sub

    ''' <summary>
    ''' Switches the form to edit mode and places the search panel over the entry panel at the same
    ''' position.
    ''' </summary>
    Private Sub searchdata()


        Panel6.Visible = True
        g = 1
        o = 1
        lblmode.Text = "EDIT MODE"
        Panel6.Top = Panel7.Top
        Panel6.Left = Panel7.Left
        Panel7.Visible = False
        MSF1.Rows = 1
        MSF1.Rows = 2
        cmbcomd.Text = ""
        ' Resets the filter to CREDIT, which maps to the CCtyp code R; any other text maps to C.
        cmbcashcredit.Text = "CREDIT"
        Call changegridtype("GRID_TYPE")

        ' A purchase type is required. Without one only a message is shown, but the panel and mode
        ' changes above have already taken effect.
        If cmbpurtype.Text <> "" Then
            If cbcashcredit.Checked = True Then
                Dim CashCreditType As String
                If cmbcashcredit.Text = "CREDIT" Then
                    CashCreditType = "R"
                Else
                    CashCreditType = "C"
                End If
                cmd = New SqlCommand("select EntNo,PTyp,InvNo,InvDt,PartyNm,CCtyp,CbPurTyp,NtWt,Ta15,AssVal from TrnPur where TrnPur.CbPurTyp = @CbPurTyp and TrnPur.CCtyp = @CCtyp order by InvDt,InvNo", cn)
                cmd.Parameters.AddWithValue("@CbPurTyp", cmbpurtype.Text)
                cmd.Parameters.AddWithValue("@CCtyp", CashCreditType)
            Else
                cmd = New SqlCommand("select EntNo,PTyp,InvNo,InvDt,PartyNm,CCtyp,CbPurTyp,NtWt,Ta15,AssVal from TrnPur where TrnPur.CbPurTyp = @CbPurTyp " & " order by InvDt,Invno", cn)
                cmd.Parameters.AddWithValue("@CbPurTyp", cmbpurtype.Text)
            End If
        Else
            MsgBox("Please Enter The Purchase Type !!", MsgBoxStyle.OkOnly, MsgTitle)
        End If
    End Sub

    ''' <summary>
    ''' Works only in edit mode and after a Yes confirmation. In one transaction on ConCommit, the
    ''' TrnPur header is soft-deleted by setting IsEditDel to D and recording the deleting user,
    ''' time and host. Its TrnPurL lines and its purchase ledger rows (Etyp Pur, Pcr or Pdr) are
    ''' removed, and matching TrnGrn rows get trfstatus N. A failure in any step rolls back all four
    ''' statements together.
    ''' </summary>
    Private Sub deletedata()

        If lblmode.Text = "EDIT MODE" Then
            If MsgBox("Are You Sure You Want To Delete Record !!", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
                Trans = ConCommit.BeginTransaction
                CmdCommit.Transaction = Trans
                Try
                    CmdCommit.CommandText = "Update TrnPur set IsEditDel='D' ,DelCdUser='" & UserCode.ToString & "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' where Entno='" & CdNo & "'"
                    CmdCommit.Connection = ConCommit
                    k = CmdCommit.ExecuteNonQuery

                    'Update delete

                    CmdCommit.CommandText = "Delete from TrnPurL where EntNo='" & CdNo & "'"
                    CmdCommit.Connection = ConCommit
                    j = CmdCommit.ExecuteNonQuery

                    'For updating the trnledger table
                    sql = "If exists (Select Entno From TrnLedger Where DATA='PUR'  AND Entno= '" & CdNo & "' and (Etyp='Pur' Or Etyp='Pcr' Or Etyp='Pdr')) Delete From TrnLedger Where DATA='PUR'  AND Entno= '" & CdNo & "' and (Etyp='Pur' Or Etyp='Pcr' Or Etyp='Pdr')"
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    CmdCommit.ExecuteNonQuery()


                    CmdCommit.CommandText = "Update trngrn set trfstatus='N' where trngrn.entno='" & CdNo & "'"
                    CmdCommit.Connection = ConCommit
                    j = CmdCommit.ExecuteNonQuery
                    Trans.Commit()

                    MsgBox("Record Is Successfully Deleted !!")
                    Call cleartextbox()
                    Call codegenerate()
                    MSF.Rows = 1
                    MSF.Rows = 2
                    lblmode.Text = "INSERT MODE"
                    Call changegridtype("GRID_TYPE")
                    Call changecommidity("COMMIDITY_TYPE")
                    GridtxtPartyNm.Height = GridtxtPartyNm.TextBox1.Height
                    GridtxtPurHead.Height = GridtxtPurHead.TextBox1.Height
                    GridtxtRegCol.Height = GridtxtRegCol.TextBox1.Height
                Catch ex As Exception
                    ' Rollback is attempted only while the transaction still has a connection. A
                    ' rollback failure is reported in its own message before the delete failure
                    ' message.
                    Try
                        If Not (Trans.Connection Is Nothing) Then Trans.Rollback()
                    Catch exrollback As SqlException
                        If Not (Trans.Connection Is Nothing) Then
                            MsgBox("An exception of type " & exrollback.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                        End If
                    End Try
                    MsgBox("Data Not Deleted " & Chr(13) & "An exception of type " & ex.GetType().ToString() & " was encountered while Deleting the data.")
                Finally
                    ' Disposes the command and transaction and closes ConCommit whether or not the
                    ' delete succeeded.
                    CmdCommit.Dispose()
                    ConCommit.Close()
                    Trans.Dispose()
                End Try
            End If
        End If
        Call Flex_Data()
    End Sub


    ''' <summary>
    ''' Enter (key code 13) on a toolbar button runs the same routine as a click.
    ''' </summary>
    Private Sub btnnew_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxJeweledBut.__JeweledButton_KeyPressEvent) Handles btnnew.KeyPressEvent
        If e.keyAscii = 13 Then
            newdata()
        End If
    End Sub

    Private Sub btnsave_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxJeweledBut.__JeweledButton_KeyPressEvent) Handles btnsave.KeyPressEvent
        If e.keyAscii = 13 Then
            SaveData()
            ' Unlike the click, saving with Enter also closes the form when ImportData is True.
            If ImportData = True Then
                Me.Close()
            End If
        End If
    End Sub

    Private Sub btndelete_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxJeweledBut.__JeweledButton_KeyPressEvent) Handles btndelete.KeyPressEvent
        If e.keyAscii = 13 Then
            deletedata()
        End If
    End Sub

    Private Sub btnsearch_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxJeweledBut.__JeweledButton_KeyPressEvent) Handles btnsearch.KeyPressEvent
        If e.keyAscii = 13 Then
            searchdata()
            finddata()
        End If
    End Sub

    Private Sub btnexit_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxJeweledBut.__JeweledButton_KeyPressEvent) Handles btnexit.KeyPressEvent
        If e.keyAscii = 13 Then
            Me.Close()
        End If
    End Sub

    Private Sub btnfind_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind.ClickEvent
        finddata()
    End Sub

    Private Sub btnclose_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.ClickEvent
        closepanel()
    End Sub

    ''' <summary>
    ''' Builds the search query step by step. The always-true base selects only active purchases
    ''' that have at least one TrnPurL line, joined to the ledger for the party name. Each ticked or
    ''' filled filter appends an And clause. Party, invoice number and amount are passed as
    ''' parameters, while the other values are written into the text. The finished command is left
    ''' in cmd for findrecords to run.
    ''' </summary>
    Private Sub finddata()
        Dim CashCreditType As String
        ' Dates use the dd/MMM/yyyy pattern with invariant month abbreviations, so the text is the
        ' same whatever the machine's culture.
        Dim F_date As String = dtpfrom.Value.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
        Dim T_date As String = dtpto.Value.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
        Dim commcode As String = ""
        Dim amountOp As String = "="
        Dim amountVal As String = ""
        lblassval.Text = "0"
        sql = " SELECT TrnPur.EntNo,TrnPur.PTyp,TrnPur.InvNo,TrnPur.InvDt, MstLedger.LedNme AS LedNme, TrnPur.CCtyp,TrnPur.CbPurTyp,TrnPur.NtWt,TrnPur.Ta15,TrnPur.AssVal FROM TrnPur LEFT OUTER JOIN  MstLedger ON TrnPur.CdLed = MstLedger.CdLed where TrnPur.IsEditDel='C' And 1=1 and trnpur.entno in (select entno from trnpurl) "

        If chkdate.Checked = True Then
            If dtpfrom.Text = "" And dtpto.Text = "" Then
                MsgBox("First Insert The From & To Date !!! ")
            Else
                sql = sql & " And InvDt BETWEEN '" & F_date & "' AND '" & T_date & "'"
            End If
        End If

        ' Maps the displayed purchase type to its stored code: FOOD to FD, REGULAR to RL,
        ' PESTISIDE to PD. Any other non-empty text filters on an empty code.
        If cmbpurtype.Text = "FOOD" Then
            commcode = "FD"
        ElseIf cmbpurtype.Text = "REGULAR" Then
            commcode = "RL"
        ElseIf cmbpurtype.Text = "PESTISIDE" Then
            commcode = "PD"
        End If
        If cmbpurtype.Text <> "" Then
            sql = sql & " And TrnPur.CbPurTyp = '" & commcode & "'"
        End If

        If Gridtxtparty.TextBox1.Text <> "" Then
            sql = sql & " And MstLedger.LedNme = @LedNme"
        End If
        If txtinvoiceno.Text <> "" Then
            sql = sql & " And TrnPur.InvNo = @InvNo"
        End If
        If cmbcashcredit.Text = "CREDIT" Then
            CashCreditType = "R"
        Else
            CashCreditType = "C"
        End If
        If cbcashcredit.Checked = True Then
            sql = sql & " And  TrnPur.CCtyp = '" & CashCreditType & "'"
        End If
        If cbamt.Checked Then
            ' An amount may start with a comparison operator. A two-character operator (<=, >=,
            ' <>) is checked after the one-character one, so '>=500' gives operator >= and value
            ' 500, while '<500' gives < and 500. Text without a leading < or > compares with =. A
            ' lone operator or an empty box stops the search with a message.
            If txtamount.Text.StartsWith("<") Or txtamount.Text.StartsWith(">") Then
                If txtamount.Text.Length < 2 Then
                    MsgBox("Enter Amount", MsgBoxStyle.OkOnly, MsgTitle)
                    txtamount.Focus()
                    Exit Sub
                End If
                amountOp = txtamount.Text.Substring(0, 1)
                If txtamount.Text.StartsWith("<=") Or txtamount.Text.StartsWith(">=") Or txtamount.Text.StartsWith("<>") Then
                    amountOp = txtamount.Text.Substring(0, 2)
                End If
                amountVal = txtamount.Text.Substring(amountOp.Length).Trim
                sql = sql & " and TrnPur.Ta15 " & amountOp & " @Amount"
            Else
                If txtamount.Text.Length < 1 Then
                    MsgBox("Enter Amount", MsgBoxStyle.OkOnly, MsgTitle)
                    txtamount.Focus()
                    Exit Sub
                End If
                amountVal = txtamount.Text.Trim
                sql = sql & " and TrnPur.Ta15=@Amount"
            End If
        End If
        ' The sort column follows the radio buttons and falls back to bill date then bill number.
        ' When two columns are listed, Desc applies only to the last one.
        sql = sql & " Order By "

        If rbparty.Checked = True Then
            sql = sql & ("MstLedger.LedNme")
        ElseIf rbbilldate.Checked = True Then
            sql = sql & ("TrnPur.InvDt,TrnPur.InvNo")
        ElseIf rbbillno.Checked = True Then
            sql = sql & ("TrnPur.InvNo")
        ElseIf rbamt.Checked = True Then
            sql = sql & ("TrnPur.Ta15")
        Else
            sql = sql & ("TrnPur.InvDt,TrnPur.InvNo ")
        End If
        If rbdes.Checked = True Then
            sql = sql & (" Desc")
        End If
        ' Parameters are added only for the clauses that were appended above, so the command text
        ' and its parameters stay in step.
        cmd = New SqlCommand(sql, cn)
        If Gridtxtparty.TextBox1.Text <> "" Then
            cmd.Parameters.AddWithValue("@LedNme", Gridtxtparty.TextBox1.Text)
        End If
        If txtinvoiceno.Text <> "" Then
            cmd.Parameters.AddWithValue("@InvNo", txtinvoiceno.Text)
        End If
        If cbamt.Checked Then
            cmd.Parameters.AddWithValue("@Amount", amountVal)
        End If
        findrecords()
    End Sub

    ''' <summary>
    ''' Hides the search panel, shows the entry panel again, and clears the party and invoice
    ''' filters and the result grid. The amount, date and sort choices are kept for the next search.
    ''' </summary>
    Private Sub closepanel()
        Panel6.Visible = False
        Panel7.Visible = True
        txtinvoiceno.Text = ""
        Gridtxtparty.TextBox1.Text = ""
        chkinvno.Checked = False
        chkparty.Checked = False
        DGV.Rows.Clear()
        Call changecommidity("COMMIDITY_TYPE")
    End Sub

    Private Sub btnfind_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxJeweledBut.__JeweledButton_KeyPressEvent) Handles btnfind.KeyPressEvent
        If e.keyAscii = 13 Then
            finddata()
        End If
    End Sub

    Private Sub btnclose_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxJeweledBut.__JeweledButton_KeyPressEvent) Handles btnclose.KeyPressEvent
        If e.keyAscii = 13 Then
            closepanel()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Enter moves focus to the order number box.
    ''' </summary>
    Private Sub txtlrno_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtlrno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtorderno.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the party name box.
    ''' </summary>
    Private Sub cbpurchasetype_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbpurchasetype.KeyPress
        If Asc(e.KeyChar) = 13 Then
            GridtxtPartyNm.TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Runs the same save as the toolbar button, without the close-on-import step.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call SaveData()
    End Sub

End Class
End Namespace
