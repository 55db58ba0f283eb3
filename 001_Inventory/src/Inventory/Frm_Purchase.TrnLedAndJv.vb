' Handles the ledger and adjustment side of the purchase form. Insert_TrnLed writes the
' double-entry TrnLedger rows for a saved bill. Disp_JVPanel shows an adjustment panel whenever
' the passed amount differs from the net bill amount. Both compare txtnetamt with txtPassingAmt,
' so the panel on screen and the extra ledger pair follow the same difference. Enter keys move
' focus from the bill number through the passed amount, the adjustment account and its remark to
' the save button, and fillNewItem walks the item grid, using Gen_Code to carry generated codes
' back from Insert_Item.
Imports System.Object
Imports System.Data.SqlClient
Imports Inventory.BL
Imports Inventory
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support
Namespace Inventory
Partial Public Class Frm_Purchase
    Inherits System.Windows.Forms.Form

    Dim ds, ds1 As New DataSet
    Dim SC1 As New MSScriptControl.ScriptControl
    Dim v As Integer = 1
    Dim sPath As String = "C:\Windows\X.ini"
    Dim cshamt As Double = 0, skiamt As Double = 0, vtamt As Double = 0, avtamt As Double = 0
    ''' <summary>
    ''' Walks every grid row from row 1, skipping row 0. It passes the code in column 0 to
    ''' Insert_Item and the unit name in column 18 to Insert_MstGen. Blank cells are checked per
    ''' column, so a row may trigger either call, both or neither.
    ''' </summary>
    Private Sub fillNewItem()
        Dim ItemNo As Integer
        For i = 1 To MSF.Rows - 1
            If MSF.get_TextMatrix(i, 0) <> "" Then
                ItemNo = CInt(MSF.get_TextMatrix(i, 0))
                ' Gen_Code is cleared before the call and read after it, so Insert_Item is
                ' expected to leave a numeric code there; CInt throws if it is still empty. It is
                ' cleared again so the next row starts fresh.
                Gen_Code = ""
                Insert_Item(ItemNo)
                ItemNo = CInt(Gen_Code)
                Gen_Code = ""
            End If
            If MSF.get_TextMatrix(i, 18) <> "" Then
                ' Resolves the unit name to its MstId within the UNIT master. ExecuteScalar yields
                ' Nothing when no row matches, and that result goes straight to Insert_MstGen. The
                ' name is bound as a parameter rather than concatenated.
                cmd1 = New SqlClient.SqlCommand("Select MstId From Mstgen Where MstName = 'UNIT' and  Name = @Name", RemoteCn)
                cmd1.Parameters.AddWithValue("@Name", MSF.get_TextMatrix(i, 18).ToString)
                Insert_MstGen(cmd1.ExecuteScalar(), "UNIT")
            End If
        Next
    End Sub
    ''' <summary>
    ''' In insert mode, outside an import, entering the field copies the net amount in. The
    ''' TextChanged this fires runs Disp_JVPanel, which then hides the panel because the two amounts
    ''' match.
    ''' </summary>
    Private Sub txtPassingAmt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassingAmt.GotFocus
        If lblmode.Text = "INSERT MODE" Then
            If ImportData = False Then
                txtPassingAmt.Text = txtnetamt.Text
            End If

        End If
    End Sub
    ''' <summary>
    ''' Enter goes to the adjustment account grid only while Panel9 is shown, so the adjustment
    ''' fields are passed over when there is no difference.
    ''' </summary>
    Private Sub txtPassingAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPassingAmt.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If Panel9.Visible = True Then
                gridtxtJVAc.Focus()
            Else
                SendKeys.Send("{Tab}")

            End If
        End If
    End Sub
    ''' <summary>
    ''' Posts the purchase as a balanced pair of TrnLedger rows, serials 1 and 2, through CmdCommit
    ''' on ConCommit. The purchase head cdpurhead takes the debit with the party as reference, and
    ''' the party takes the matching credit. Every row shares the entry code, bill number and bill
    ''' date. Text values have single quotes doubled because the SQL is built by concatenation.
    ''' </summary>
    Private Sub Insert_TrnLed(ByVal cdpurhead As Integer, ByVal partycode As Integer)
        Dim tmpstr As String = ""
        ' The posted amount is the net amount. It falls back to the passed amount only when the
        ' net box is blank or exactly "0"; a net of "0.00" fails that string test and is posted as
        ' is.
        tmpstr = Replace(CStr(IIf(txtnetamt.Text = "" Or txtnetamt.Text = "0", txtPassingAmt.Text, txtnetamt.Text)), "'", "''")
        ''1st TrnLederg Entry
        CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) " & _
                                               "values('" & Replace(txtcode.Text.ToString, "'", "''") & "','" & "Pur" & "','1','" & Replace(txtbillno.Text.ToString, "'", "''") & "'," & IIf(dtpbilldt.Text.Trim.Equals("/  /"), "NULL", "'" & VB6.Format(dtpbilldt.Text, "dd/mmm/yyyy") & "'") & ",'" & cdpurhead.ToString & "','" & partycode.ToString & "','" & tmpstr & "','0','','',Null,'0','','PUR')"
        CmdCommit.Connection = ConCommit
        ' A masked bill date left as "/  /" is stored as NULL; otherwise it is reformatted to
        ' dd/mmm/yyyy text for each row.
        CmdCommit.ExecuteNonQuery()
        ''2nd TrnLederg Entry
        CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) " & _
                                               "values('" & Replace(txtcode.Text.ToString, "'", "''") & "','" & "Pur" & "','2','" & Replace(txtbillno.Text.ToString, "'", "''") & "'," & IIf(dtpbilldt.Text.Trim.Equals("/  /"), "NULL", "'" & VB6.Format(dtpbilldt.Text, "dd/mmm/yyyy") & "'") & ",'" & partycode.ToString & "','" & cdpurhead.ToString & "','0','" & tmpstr & "','','',Null,'0','','PUR')"
        CmdCommit.Connection = ConCommit
        CmdCommit.ExecuteNonQuery()
        ' The adjustment pair is posted only when the bill total and the passed amount are non-zero
        ' and differ. DbtAmt is the bill total minus the passed amount; its sign picks the branch
        ' and the rows carry its size. For
        ' example, a total of 1000 and a passed amount of 950 give 50, which takes the Pdr branch.
        ' A passed amount of 1050 gives -50, which takes the Pcr branch.
        If Val(txtnetamt.Text) <> Val(txtPassingAmt.Text) And Val(txtnetamt.Text) <> 0 And Val(txtPassingAmt.Text) <> 0 Then
            ''JV Entry if found
            Dim DbtAmt As Double = 0
            DbtAmt = Val(txtnetamt.Text) - Val(txtPassingAmt.Text)

            If DbtAmt > 0 Then
                ' Positive difference: row 3 credits the CdDebit account with the difference,
                ' referencing the party. Row 4 debits the party by the same amount against
                ' CdDebit, keeping the pair balanced.
                CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CDREF,DRAMT,CRAMT,SLIPNO,CHQNO,cLEARINGdT,cdbank,LedDesc,data) " & _
           "values('" & Replace(txtcode.Text.ToString, "'", "''") & "','" & "Pdr" & "','3','" & Replace(txtbillno.Text.ToString, "'", "''") & "'," & IIf(dtpbilldt.Text.Trim.Equals("/  /"), "NULL", "'" & VB6.Format(dtpbilldt.Text, "dd/mmm/yyyy") & "'") & ",'" & CdDebit.ToString & "','" & partycode.ToString & "','0','" & DbtAmt.ToString & "','','',Null,'0','" & Replace(txtJVRemark.Text, "'", "''") & "','PUR')"
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()
                CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,data) " & _
                 "values('" & Replace(txtcode.Text.ToString, "'", "''") & "','" & "Pdr" & "','4','" & Replace(txtbillno.Text.ToString, "'", "''") & "'," & IIf(dtpbilldt.Text.Trim.Equals("/  /"), "NULL", "'" & VB6.Format(dtpbilldt.Text, "dd/mmm/yyyy") & "'") & ",'" & partycode.ToString & "','" & CdDebit.ToString & "','" & DbtAmt.ToString & "','0','','',Null,'0','" & Replace(txtJVRemark.Text, "'", "''") & "','PUR')"
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()
            ElseIf DbtAmt < 0 Then
                ' Negated so the stored amount is positive; the direction is carried by which of
                ' DrAmt and CrAmt holds it.
                DbtAmt = -DbtAmt
                ' A negative difference mirrors the Pdr pair. Row 3 debits CdCredit against the
                ' party and row 4 credits the party against CdCredit, reusing serials 3 and 4
                ' under ETyp Pcr.
                CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,data) " & _
                 "values('" & Replace(txtcode.Text.ToString, "'", "''") & "','" & "Pcr" & "','3','" & Replace(txtbillno.Text.ToString, "'", "''") & "'," & IIf(dtpbilldt.Text.Trim.Equals("/  /"), "NULL", "'" & VB6.Format(dtpbilldt.Text, "dd/mmm/yyyy") & "'") & ",'" & CdCredit.ToString & "','" & partycode.ToString & "','" & DbtAmt.ToString & "','0','','',Null,'0','" & Replace(txtJVRemark.Text, "'", "''") & "','PUR')"
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()
                CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,data) " & _
                   "values('" & Replace(txtcode.Text.ToString, "'", "''") & "','" & "Pcr" & "','4','" & Replace(txtbillno.Text.ToString, "'", "''") & "'," & IIf(dtpbilldt.Text.Trim.Equals("/  /"), "NULL", "'" & VB6.Format(dtpbilldt.Text, "dd/mmm/yyyy") & "'") & ",'" & partycode.ToString & "','" & CdCredit.ToString & "','0','" & DbtAmt.ToString & "','','',Null,'0','" & Replace(txtJVRemark.Text, "'", "''") & "','PUR')"
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Both amount boxes rerun Disp_JVPanel on each change, so the panel tracks every keystroke.
    ''' </summary>
    Private Sub txtnetamt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtnetamt.TextChanged
        Disp_JVPanel()
    End Sub
    Private Sub txtPassingAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassingAmt.TextChanged
        Disp_JVPanel()
    End Sub
    ''' <summary>
    ''' Rebuilds the panel state from scratch: it hides Panel9 and resets the colour first, so an
    ''' earlier state never lingers. It stays hidden when the passed amount is zero or equals the
    ''' net; otherwise txtJVAmt shows net minus passed. For example, net 1000 and passed 950 give "
    ''' 50" (Str adds a leading space, which Val ignores), a green box and "Cr A/c". Passed 1050
    ''' gives "-50", a red box and "Dr A/c".
    ''' </summary>
    Private Sub Disp_JVPanel()
        Panel9.Visible = False
        txtPassingAmt.BackColor = Color.White
        If Val(txtPassingAmt.Text) = 0 Then Exit Sub
        ' With a net of zero and a non-zero passed amount the panel still shows, although
        ' Insert_TrnLed posts no adjustment rows when the net is zero.
        If Val(txtPassingAmt.Text) <> Val(txtnetamt.Text) Then
            Panel9.Visible = True
            txtJVAmt.Text = Str(Val(txtnetamt.Text) - Val(txtPassingAmt.Text))
            If Val(txtJVAmt.Text) > 0 Then
                txtPassingAmt.BackColor = Color.Green
                lblJvAc.Text = "Cr A/c"
            End If
            If Val(txtJVAmt.Text) < 0 Then
                lblJvAc.Text = "Dr A/c"
                txtPassingAmt.BackColor = Color.Red
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs once on display, so the panel matches amounts already loaded into the boxes.
    ''' </summary>
    Private Sub Frm_Purchase_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Disp_JVPanel()
    End Sub
    ''' <summary>
    ''' Enter in the adjustment account grid moves to the remark, and Enter there moves to the save
    ''' button. The remark text becomes LedDesc of the adjustment rows.
    ''' </summary>
    Private Sub gridtxtJVAc_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtJVAc.TKeyPress
        If e.KeyChar = Chr(13) Then
            txtJVRemark.Focus()
        End If
    End Sub
    Private Sub txtJVRemark_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtJVRemark.KeyPress
        If e.KeyChar = Chr(13) Then
            btnsave.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Gen_Code carries codes produced by Insert_Item back to fillNewItem.
    ''' </summary>
    Private CommId As Integer = 0, Gen_Code As String = ""
    ''' <summary>
    ''' Account codes written into CdAcc and CdRef of the Pdr and Pcr adjustment rows; both start as
    ''' "0".
    ''' </summary>
    Private CdDebit As String = "0", CdCredit As String = "0"

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent, so the form's controls exist when frmset receives the
        ' form.
        frmset(Me)
    End Sub

    Private Sub Frm_Purchase_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
    ''' <summary>
    ''' Each panel and group box paint handler passes its own control to GropboxRePaint.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub
    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub
    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub
    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub
    Private Sub Panel6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub
    Private Sub Panel7_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel7.Paint
        GropboxRePaint(Panel7)
    End Sub
    Private Sub Panel8_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub
    Private Sub Panel9_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel9.Paint
        GropboxRePaint(Panel9)
    End Sub
    Private Sub GroupBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GroupBox1.Paint
        GropboxRePaint(GroupBox1)
    End Sub
    Private Sub paniteminfo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles paniteminfo.Paint
        GropboxRePaint(paniteminfo)
    End Sub
    ''' <summary>
    ''' Enter with an empty bill number shows a message and keeps focus there, since the bill number
    ''' goes into every ledger row; otherwise focus tabs on.
    ''' </summary>
    Private Sub txtbillno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtbillno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If txtbillno.Text = "" Then
                MsgBox("Enter Purchase Bill No. !!!", , MsgTitle)
                txtbillno.Focus()
                Exit Sub
            End If
            SendKeys.Send("{tab}")

        End If
    End Sub
    Private Sub DGV_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellContentClick

    End Sub
End Class
End Namespace
