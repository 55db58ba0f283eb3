' Lets a user move an existing purchase order to a different supplier party by replacing its
' header row with a copy. Check_Entry resolves the chosen series and document number to the live
' entry number in cdno, shows the current party, refuses orders that already have a current MIN of
' type P, and sets CheckedOk only when every check passes. Saving re-runs that check, resolves the
' new party's ledger code, takes the next entry number into NewCode, and optionally queues an
' approval SMS. It then marks the old header 'E', inserts a pending copy carrying the new party,
' and re-points the TrnPOL and TrnPOL1 lines to NewCode. The SMS step must run before the old
' header is marked, because it looks the order up among rows still flagged 'C'.
Imports System.Data.SqlClient
Namespace Inventory
Public Class Frm_POPartyChange
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim dt As String
    Dim adp As New SqlDataAdapter
    ''' <summary>
    ''' Entry number of the order picked in Check_Entry; the save step reads, marks, copies and
    ''' re-points rows by this value.
    ''' </summary>
    Dim cdno As String = ""
    ''' <summary>
    ''' Entry number that codegenerate computes for the replacement header; the insert, the line
    ''' updates and the SMS queue row all use it.
    ''' </summary>
    Dim NewCode As String = ""
    ''' <summary>
    ''' Set True only at the very end of a passing Check_Entry; the save button refuses to continue
    ''' while it is False.
    ''' </summary>
    Dim CheckedOk As Boolean = False
    Private URights As URR
    Dim SName As String = ""
    ''' <summary>
    ''' Approvers whose POAppLim is above zero, sorted by ascending limit. It stays without tables
    ''' when SMS approval is off or the SMS001 database is missing, and Gen_SMS_String then does
    ''' nothing.
    ''' </summary>
    Dim SMSApproval As New DataSet()
    Dim SMSApprovalName As String = ""
    Dim SMSMobileNumber As String = ""
    Dim SMS_String As String = ""
    Dim ApproveThroughSMS As Boolean = False
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        frmset(Me)
    End Sub
    Private Sub Frm_POPartyChange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only current ('C') orders are offered, either approved or still pending after an earlier
        ' party change, so an order whose party was already changed can be changed again.
        gridtxtseries.DbQuery = "Select Distinct Series from TrnPurchaseOrder where TrnPurchaseOrder.Branchno='" & branchno & "' and iseditdel='C' and (approvestatus='A' or (approvestatus='P' and ChangeParty='Y')) order by Series"
        gridtxtseries.fieldnm = "Series"
        gridtxtseries.TabNm = "TrnPurchaseOrder"
        gridtxtseries.CheckValue = True
        ' Casting CdPoNo to INTEGER sorts the numbers numerically, so 2 comes before 10 rather
        ' than after it as text.
        gridtxtDocNo.DbQuery = "Select Distinct CAST(CdPoNo AS INTEGER) from TrnPurchaseOrder where TrnPurchaseOrder.Branchno='" & branchno & "' and iseditdel='C' and (approvestatus='A' or (approvestatus='P' and ChangeParty='Y')) order by CAST(CdPoNo AS INTEGER)"
        gridtxtDocNo.fieldnm = "CdPoNo"
        gridtxtDocNo.TabNm = "TrnPurchaseOrder"
        gridtxtDocNo.CheckValue = True
        gridtxtNewParty.DbQuery = "select LedNme from MstLedger Where approve='1' Order By LedNme"
        gridtxtNewParty.fieldnm = "LedNme"
        gridtxtNewParty.TabNm = "MstLedger"
        gridtxtNewParty.CheckValue = True
        ' Must run before the SMS block so that the save button state reflects this menu item's
        ' rights for the branch.
        UserRights()
        '««¯¯¯_____________________________Approve Through SMS___________________________¯¯¯»»
        If Get_Property("Approval_Through_SMS", "PO", "0") = 1 Then
            ApproveThroughSMS = True
            chkSendSMS.Checked = True
            chkSendSMS.Visible = True
            Dim SMSDatabase As SqlDataReader
            ' Checks the server catalogue for the SMS001 database, because the queue insert in
            ' Gen_SMS_String writes directly into SMS001.DBO.SendSMS.
            sql = "select name from master.dbo.sysdatabases where name='SMS001'"
            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            SMSDatabase = cmd.ExecuteReader
            If SMSDatabase.HasRows = False Then
                MsgBox("Database 'SMS001' Not Found , So, SMS Send Utility Not Work", MsgBoxStyle.OKOnly, MsgTitle)
            Else
                cn.Close()
                ' Ordering by POAppLim means the approver loop in Gen_SMS_String meets the lowest
                ' sufficient limit first.
                sql = "Select Distinct UserId,UserNm,POAppLim,Mobile From URights,MstAddUser Where URights.UserId=MstAddUser.CdUser and POAppLim> 0 Order By POAppLim"
                cmd = New SqlClient.SqlCommand(sql, cn)
                cn.Close()
                cn.Open()
                Dim da As New SqlClient.SqlDataAdapter(sql, cn)
                da.Fill(SMSApproval)
                cn.Close()
            End If
        Else
            ApproveThroughSMS = False
            chkSendSMS.Visible = False
            chkSendSMS.Checked = False
        End If

    End Sub
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' Repeats the validation on save, so cdno and CheckedOk match whatever the boxes hold now,
        ' even if Enter was never pressed in the document box.
        Check_Entry()
        Dim cd As String = ""
        cn.Close()
        sql = "Select CdLed from MstLedger Where LedNme =@LedNme"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@LedNme", gridtxtNewParty.TextBox1.Text)
        cn.Open()
        ' ExecuteScalar yields Nothing when no ledger has that name, and in VB Nothing compares
        ' equal to "", so the test below rejects an unknown party.
        cd = cmd.ExecuteScalar
        cn.Close()
        If cd = "" Then
            MsgBox("Enter Proper Party Name ! ! ! ", MsgBoxStyle.OKOnly, MsgTitle)
            gridtxtNewParty.TextBox1.Focus()
            Exit Sub
        End If
        If CheckedOk = True Then
        Else
            MsgBox("Entry Not Saved ! ! !", MsgBoxStyle.OKOnly, MsgTitle)
            Exit Sub
        End If
        ' NewCode must exist before Gen_SMS_String and the insert, since both embed it.
        codegenerate()
        Gen_SMS_String()
        ConCommit.Close()
        ConCommit.Open()
        ' Retires the old header with the deleting user, time and host; because every picker
        ' filters on iseditdel='C', the old row drops out of all lists.
        CmdCommit.CommandText = "UPDATE TrnPurchaseOrder set IsEditDel='E' ,DelCdUser='" & UserCode.ToString & "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' WHERE EntNo='" & cdno & "'"
        CmdCommit.Connection = ConCommit
        CmdCommit.ExecuteNonQuery()
        ConCommit.Close()
        '----------------------------------------------------------
        Dim docno As String, series As String, potyp As String, refno As String
        Dim t1 As String, t2 As String, t3 As String, t4 As String, t5 As String, t6 As String, t7 As String, t8 As String, t9 As String, t10 As String
        Dim podate As Date, totamt As Double, prototamt As Double
        ' Reads back the retired row by its entry number to copy its header fields. If no row is
        ' found, the strings stay empty, the amounts stay zero and podate keeps its default value.
        sql = "Select * from TrnPurchaseOrder Where Entno = '" & cdno & "'"
        cn.Close()
        series = "" : docno = "" : potyp = "" : refno = "" : t1 = "" : t2 = "" : t3 = "" : t4 = "" : t5 = "" : t6 = "" : t7 = "" : t8 = "" : t9 = "" : t10 = ""
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            series = dr.Item("Series") : docno = dr.Item("CdPoNo") : potyp = dr.Item("PoTyp") : podate = dr.Item("PoDate")
            refno = dr.Item("RefNo") : t1 = dr.Item("T1") : t2 = dr.Item("T2") : t3 = dr.Item("T3") : t4 = dr.Item("T4")
            t5 = dr.Item("T5") : t6 = dr.Item("T6") : t7 = dr.Item("T7") : t8 = dr.Item("T8") : t9 = dr.Item("T9")
            t10 = dr.Item("T10") : totamt = dr.Item("TotAmt") : prototamt = dr.Item("PreTotAmt")
        End If
        ConCommit.Open()
        ' The copy is stored as current ('C'), with ApproveStatus 'P' and ChangeParty 'Y', and
        ' IsOldEnt points back at the retired entry. The P/Y pair is exactly what keeps it
        ' selectable in the Load queries.
        CmdCommit.CommandText = "insert into TrnPurchaseOrder(EntNo,Series,CdPoNo,PoTyp,PoDate,RefNo,CdPartyNm,CdUser,Host,IsEditDel,IsOldEnt,data,Branchno,T1,T2,T3,T4,T5,T6,T7,T8,T9,T10,TotAmt,ApproveStatus,PreTotAmt,ChangeParty) " & _
                                "values(@EntNo,@Series,@CdPoNo,@PoTyp,@PoDate,@RefNo,@CdPartyNm,@CdUser,@Host,'C',@IsOldEnt,'PO',@Branchno,@T1,@T2,@T3,@T4,@T5,@T6,@T7,@T8,@T9,@T10,@TotAmt,'P',@PreTotAmt,'Y')"
        CmdCommit.Parameters.Clear()
        CmdCommit.Parameters.AddWithValue("@EntNo", NewCode)
        CmdCommit.Parameters.AddWithValue("@Series", series)
        CmdCommit.Parameters.AddWithValue("@CdPoNo", docno)
        CmdCommit.Parameters.AddWithValue("@PoTyp", potyp)
        ' The date is passed as text in month/day/year form, for example 03/07/2024 for 7 March.
        CmdCommit.Parameters.AddWithValue("@PoDate", Format(podate, "MM/dd/yyyy"))
        CmdCommit.Parameters.AddWithValue("@RefNo", refno)
        CmdCommit.Parameters.AddWithValue("@CdPartyNm", cd)
        CmdCommit.Parameters.AddWithValue("@CdUser", System.Convert.ToString(Module1.UserCode))
        CmdCommit.Parameters.AddWithValue("@Host", System.Convert.ToString(Module1.host1))
        CmdCommit.Parameters.AddWithValue("@IsOldEnt", cdno)
        CmdCommit.Parameters.AddWithValue("@Branchno", Module1.branchno.ToString())
        CmdCommit.Parameters.AddWithValue("@T1", t1)
        CmdCommit.Parameters.AddWithValue("@T2", t2)
        CmdCommit.Parameters.AddWithValue("@T3", t3)
        CmdCommit.Parameters.AddWithValue("@T4", t4)
        CmdCommit.Parameters.AddWithValue("@T5", t5)
        CmdCommit.Parameters.AddWithValue("@T6", t6)
        CmdCommit.Parameters.AddWithValue("@T7", t7)
        CmdCommit.Parameters.AddWithValue("@T8", t8)
        CmdCommit.Parameters.AddWithValue("@T9", t9)
        CmdCommit.Parameters.AddWithValue("@T10", t10)
        CmdCommit.Parameters.AddWithValue("@TotAmt", System.Convert.ToString(totamt))
        CmdCommit.Parameters.AddWithValue("@PreTotAmt", System.Convert.ToString(prototamt))
        CmdCommit.Connection = ConCommit
        CmdCommit.ExecuteNonQuery()
        CmdCommit.Parameters.Clear()
        ConCommit.Close()
        '----------------------------------------------------------
        ConCommit.Open()
        ' Moves the order lines to the new header so that they follow the replacement row; nothing
        ' is left under the retired entry number.
        CmdCommit.CommandText = "Update TrnPOL Set EntNo = '" & NewCode & "' where entno='" & cdno & "'"
        CmdCommit.Connection = ConCommit
        CmdCommit.ExecuteNonQuery()
        ConCommit.Close()
        '----------------------------------------------------------
        ConCommit.Open()
        CmdCommit.CommandText = "Update TrnPOL1 Set EntNo = '" & NewCode & "' where entno='" & cdno & "'"
        CmdCommit.Connection = ConCommit
        CmdCommit.ExecuteNonQuery()
        ConCommit.Close()
        MsgBox("Data Saved Successfully....")
        ' clear keeps the series box filled, so the next order from the same series can be picked
        ' straight away.
        gridtxtseries.TextBox1.Focus() : clear()
    End Sub
    Sub UserRights()
        ' Fills URights with this user's permissions for the party-change menu item in the current
        ' branch.
        Get_Right(UserCode, [MDIParent1].POChangePartyToolStripMenuItem.Tag, branch, 1, URights)
        Dim s As String
        s = ""
        ' Builds a letter code shown in LblRight, one letter per granted right in the fixed order
        ' A, E, D, F, V, P; for example, Add and View alone give "AV".
        If URights.Add = 1 Then
            s = s & "A"
        End If
        If URights.Edit = 1 Then
            s = s & "E"
        End If
        If URights.Del = 1 Then
            s = s & "D"
        End If
        If URights.Fshow = 1 Then
            s = s & "F"
        End If
        If URights.VEIW = 1 Then
            s = s & "V"
        End If
        If URights.Printing = 1 Then
            s = s & "P"
        End If
        LblRight.Text = s
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        ' This block sets the final state of the save button: it is enabled when either Add or
        ' Edit is 1, so Add=0 and Edit=1 still enables it.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Clears the document and both party boxes but not the series, leaving the next selection
    ''' within the same series.
    ''' </summary>
    Sub clear()
        gridtxtDocNo.TextBox1.Text = ""
        gridtxtDocNo.gridvis()
        txtPartyname.Text = ""
        gridtxtNewParty.TextBox1.Text = ""
        gridtxtNewParty.gridvis()
    End Sub
    ''' <summary>
    ''' Entering the document box drops the shown and new party, so a stale party cannot stay beside
    ''' a different order.
    ''' </summary>
    Private Sub gridtxtDocNo_TGotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridtxtDocNo.TGotFocus
        txtPartyname.Text = ""
        gridtxtNewParty.TextBox1.Text = ""
    End Sub
    Private Sub gridtxtDocNo_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtDocNo.TKeyPress
        If e.KeyChar = Chr(13) Then
            Check_Entry()
        End If
    End Sub
    ''' <summary>
    ''' Validation runs in order, from empty boxes to the lookup of the entry number, the display of
    ''' the current party and the MIN block; each failure clears the party boxes and moves focus
    ''' back to the field at fault.
    ''' </summary>
    Private Sub Check_Entry()
        CheckedOk = False
        If gridtxtseries.TextBox1.Text = "" Then
            MsgBox("Enter Proper Series ! ! !", MsgBoxStyle.OKOnly, MsgTitle)
            txtPartyname.Text = ""
            gridtxtNewParty.TextBox1.Text = ""
            gridtxtseries.TextBox1.Focus()
            Exit Sub
        ElseIf gridtxtDocNo.TextBox1.Text = "" Then
            MsgBox("Enter Proper Document No. ! ! !", MsgBoxStyle.OKOnly, MsgTitle)
            txtPartyname.Text = ""
            gridtxtNewParty.TextBox1.Text = ""
            gridtxtDocNo.TextBox1.Focus()
            Exit Sub
        End If
        ' Matches on series and document number among current rows only, so a retired header with
        ' the same numbers is never picked.
        sql = "select entno  from trnpurchaseorder where series=@Series AND CDPONO=@CdPoNo and  IsEditDel='C'"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@CdPoNo", gridtxtDocNo.TextBox1.Text)
        cn.Close()
        cn.Open()
        ' When nothing matches, cdno becomes Nothing and the entry is refused.
        cdno = cmd.ExecuteScalar
        cn.Close()
        If cdno = "" Then
            MsgBox("Enter Proper Document No. ! ! !", MsgBoxStyle.OKOnly, MsgTitle)
            txtPartyname.Text = ""
            gridtxtNewParty.TextBox1.Text = ""
            gridtxtDocNo.TextBox1.Focus()
            Exit Sub
        End If
        ' Joins the order's party code to the ledger to show the current party name; a party code
        ' with no ledger row leaves the box empty.
        sql = "Select LedNme from TrnPurchaseorder,Mstledger Where  TrnPurchaseorder.cdPartynm=MstLedger.cdled  and  TrnPurchaseorder.entno='" & cdno & "'"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        txtPartyname.Text = cmd.ExecuteScalar
        cn.Close()
        ' Any current MIN of type P whose lines reference this order blocks the change, because
        ' goods have already been received against it.
        sql = "Select TrnMinl.POEntno from TrnMINL,TrnMin Where  TrnMIN.MINType = 'P' and TrnMinl.Entno=TrnMin.Entno and  TrnMinl.POEntno='" & cdno & "' and TrnMin.IseditDel='C'"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            MsgBox("MIN Created for Selected PO, So You Cant' Change Party Name ! ! !", MsgBoxStyle.OKOnly, MsgTitle)
            gridtxtDocNo.TextBox1.Text = "" : txtPartyname.Text = "" : gridtxtNewParty.TextBox1.Text = ""
            gridtxtDocNo.TextBox1.Focus()
            cn.Close()
            Exit Sub
        End If
        ' Reaching this point means every check passed, which is the only path that sets
        ' CheckedOk.
        cn.Close() : CheckedOk = True
        gridtxtNewParty.TextBox1.Focus()
    End Sub
    Private Sub gridtxtNewParty_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtNewParty.TKeyPress
        If e.KeyChar = Chr(13) Then
            btnsave1.Focus()
        End If
    End Sub
    Private Sub gridtxtseries_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridtxtseries.Leave
        ' Narrows the document list to the chosen series. It also drops orders referenced by a
        ' current MIN of type P, orders whose Status is 'Y', and orders with no line where
        ' poqty>0. Single quotes in the series are doubled before being placed into the query
        ' text.
        gridtxtDocNo.DbQuery = "Select Distinct CAST(TrnPurchaseOrder.CdPoNo AS INTEGER) from TrnPurchaseOrder where TrnPurchaseOrder.Branchno='" & branchno & "' and TrnPurchaseOrder.iseditdel='C' and (TrnPurchaseOrder.approvestatus='A' or (TrnPurchaseOrder.approvestatus='P' and TrnPurchaseOrder.ChangeParty='Y')) and TrnPurchaseOrder.series = '" & gridtxtseries.TextBox1.Text.Replace("'", "''") & "' and TrnPurchaseOrder.Entno Not In (Select TrnMinl.POEntno from TrnMINL,TrnMin Where TrnMIN.MINType = 'P' and TrnMinl.Entno=TrnMin.Entno and TrnMin.IseditDel='C') And TrnPurchaseOrder.Status <> 'Y' And TrnPurchaseOrder.Entno in (select entno  from trnpol where poqty>0) order by CAST(TrnPurchaseOrder.CdPoNo AS INTEGER)"
        gridtxtDocNo.TextBox1.Focus()
    End Sub
    Private Sub gridtxtseries_TGotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridtxtseries.TGotFocus
        txtPartyname.Text = ""
        gridtxtNewParty.TextBox1.Text = ""
    End Sub
    Private Sub gridtxtseries_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtseries.TKeyPress
        If e.KeyChar = Chr(13) Then
            ' Same narrowing as on leaving the series box, except that the MIN subquery here
            ' excludes orders referenced by any current MIN, whatever its MINType.
            gridtxtDocNo.DbQuery = "Select Distinct CAST(TrnPurchaseOrder.CdPoNo AS INTEGER) from TrnPurchaseOrder where TrnPurchaseOrder.Branchno='" & branchno & "' and TrnPurchaseOrder.iseditdel='C' and (TrnPurchaseOrder.approvestatus='A' or (TrnPurchaseOrder.approvestatus='P' and TrnPurchaseOrder.ChangeParty='Y')) and TrnPurchaseOrder.series = '" & gridtxtseries.TextBox1.Text.Replace("'", "''") & "' and TrnPurchaseOrder.Entno Not In (Select TrnMinl.POEntno from TrnMINL,TrnMin Where TrnMinl.Entno=TrnMin.Entno and TrnMin.IseditDel='C') And TrnPurchaseOrder.Status <> 'Y' And TrnPurchaseOrder.Entno in (select entno  from trnpol where poqty>0) order by CAST(TrnPurchaseOrder.CdPoNo AS INTEGER)"
            gridtxtDocNo.TextBox1.Focus()
        End If
    End Sub
    Private Sub Frm_POPartyChange_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
    Private Sub Panel8_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub
    Sub codegenerate()
        Try
            ' Takes the highest EntNo whose value divided by 1000000 equals the branch, so entry
            ' numbers carry the branch in the digits above the last six.
            cmd = New SqlCommand("select top 1 EntNo from TrnPurchaseOrder where EntNo/1000000='" & Convert.ToString(branch) & "' order by EntNo desc ", cn)
            cn.Close()
            cn.Open()
            Dim code As Object = Convert.ToString(cmd.ExecuteScalar)

            ' With no entry yet for branch 3, the code becomes "3" & "000001" = "3000001"; with
            ' 3000041 as the highest, the next is 3000042.
            If code = "" Then
                NewCode = Convert.ToString(branch) & "000001"
            Else
                NewCode = Convert.ToString(Convert.ToInt32(code) + 1)
            End If
            cn.Close()
        Catch ex As Exception
            ex.ToString()
        End Try
        cn.Close()
    End Sub
    Sub Gen_SMS_String()
        Dim purchaseorder_entryno As String = ""
        Dim poEntAmount As String = ""
        ' No SMS is built when the box is unchecked or when Load loaded no approver table.
        If chkSendSMS.Checked = False OrElse SMSApproval.Tables.Count = 0 Then
            Exit Sub
        End If
        '-----------------------------------------
        sql = " SELECT EntNo, TotAmt FROM  TrnPurchaseOrder " & _
              "WHERE  (IsEditDel = 'c') AND (Series = @Series) AND (CdPoNo = @CdPoNo)"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@CdPoNo", gridtxtDocNo.TextBox1.Text)
        cn.Close() : cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read = True Then
            purchaseorder_entryno = dr.Item(0)
            poEntAmount = dr.Item(1)
        End If
        '-----------------------------------------
        Dim ItemDetailString As String = ""
        Dim ItemIndex As Integer = 1
        SMS_String = ""
        ' Message layout is {company:POA:new entry:series+doc no:new party, then item groups, then
        ' :A total}.
        SMS_String &= "{"
        SMS_String &= cmpshortNm
        SMS_String &= ":POA"
        SMS_String &= ":" & NewCode
        SMS_String &= ":" & gridtxtseries.TextBox1.Text.Trim() & gridtxtDocNo.TextBox1.Text.Trim()
        SMS_String &= ":" & gridtxtNewParty.TextBox1.Text.Trim()
        sql = " SELECT  MstItm.ItemNmE, TrnPOL.POQty, TrnPOL.unit, TrnPOL.Rate " & _
        "FROM  TrnPOL INNER JOIN  MstItm ON TrnPOL.CdItem = MstItm.CdItem where entno='" & purchaseorder_entryno & "'"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close() : cn.Open()
        dr = cmd.ExecuteReader()
        Do While dr.Read = True
            ' Str puts a leading space before positive numbers, so an item group reads like ":I
            ' 1:Bolt:Q5:Nos:R2". A whole message could be "{cmp:POA:3000042:A12:Party:I
            ' 1:Bolt:Q5:Nos:R2:A10}".
            ItemDetailString = ItemDetailString & ":I" & Str(ItemIndex) & ":" & dr.Item(0) & ":Q" & dr.Item(1) & ":" & dr.Item(2) & ":R" & dr.Item(3)
            ItemIndex = ItemIndex + 1
        Loop
        SMS_String = SMS_String & ItemDetailString
        SMS_String &= ":A" & poEntAmount
        SMS_String &= "}"
        '-----------------------------------------
        sql = "select Other5 from mstledger where lednme=@LedNme"
        cn.Close() : cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@LedNme", gridtxtNewParty.TextBox1.Text.Trim())
        dr = cmd.ExecuteReader()
        If dr.Read = True Then
            Me.SMSMobileNumber = dr.Item(0).ToString
        End If
        If SMSMobileNumber = "" Then
            ' When the party has no number, the first approver whose limit exceeds the order total
            ' is chosen. With limits 5000 and 20000 and a total of 8000, the second approver is
            ' chosen. If no limit exceeds the total, the number keeps its current value.
            For approverRow = 0 To SMSApproval.Tables(0).Rows.Count - 1
                If Val(SMSApproval.Tables(0).Rows(approverRow).Item("POAppLim")) > Val(poEntAmount) Then
                    Me.SMSApprovalName = NullStr(SMSApproval.Tables(0).Rows(approverRow).Item("UserNm"))
                    Me.SMSMobileNumber = NullStr(SMSApproval.Tables(0).Rows(approverRow).Item("Mobile"))
                    Exit For
                End If
            Next
        Else
            Me.SMSApprovalName = gridtxtNewParty.TextBox1.Text
        End If
        MsgBox(SMS_String & vbCr & " Character : " & SMS_String.Length _
               & vbCr & " Send To : " & SMSApprovalName _
               & vbCr & " Mobile : " & SMSMobileNumber, MsgBoxStyle.OKOnly, MsgTitle)
        ' Removes any not-yet-sent message (Status other than 'Y', or null) for the same company
        ' and entry before the insert. Both statements go in one command, which leaves at most one
        ' pending POA message per entry from this form.
        sql = "Delete From SMS001.DBO.SendSMS Where CmpShortName=@CmpShortName and EntNo=@EntNo and EntTyp='POA' and (Status<>'Y' or Status is Null)"
        ' The new row starts with an empty Status, which the delete above treats as unsent the
        ' next time this entry is queued.
        sql = sql & vbCr & "Insert Into SMS001.DBO.SendSMS (CmpShortName,MobileNo,EntTyp,EntNo,SMSText,Rdt,Status) Values(@CmpShortName,@MobileNo,'POA',@EntNo,@SMSText,Getdate(),'')"
        '-----------------------------------------
        CmdCommit.CommandText = sql
        CmdCommit.Parameters.Clear()
        CmdCommit.Parameters.AddWithValue("@CmpShortName", If(cmpshortNm, ""))
        CmdCommit.Parameters.AddWithValue("@EntNo", NewCode)
        CmdCommit.Parameters.AddWithValue("@MobileNo", SMSMobileNumber)
        CmdCommit.Parameters.AddWithValue("@SMSText", SMS_String)
        CmdCommit.Connection = ConCommit
        ConCommit.Close()
        ConCommit.Open()
        CmdCommit.ExecuteNonQuery()
        CmdCommit.Parameters.Clear()
        '-----------------------------------------
    End Sub
End Class
End Namespace
