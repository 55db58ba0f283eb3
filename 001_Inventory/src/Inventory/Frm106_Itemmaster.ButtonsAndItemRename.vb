' Event handlers for the item master form: Enter-key lookups against MstGen and MstItm, Save and
' Delete buttons whose effect depends on MenuItm.Tag, and a panel that moves transaction lines
' from one item code to another. Reads use the shared cn, cmd and dr fields, and handlers close
' and reopen cn before querying. Writes go through CmdCommit on ConCommit. With tag "104" the form
' does plain item entry with an optional SMS approval request, "116" approves the selected grid
' item and "118" approves its min and max rates. The rename panel resolves the old code from
' either the old item number or the old name, then rewrites the code in one SQL transaction
' followed by a separate ADO update on cn1.
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.drawing.Text


Namespace Inventory
    Partial Public Class Frm106_Itemmaster
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Enter in the unit box checks the unit against MstGen 'UNIT' rows. It then makes sure a
        ''' PRODUCT GROUP of the same name exists, creating one if needed, and copies the unit into
        ''' the product group and production unit fields. In insert mode it also fills the weight
        ''' from that group. Other keys are ignored.
        ''' </summary>
        Private Sub Gridtxtunit_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles combounit.TKeyPress
            Dim a As Integer
            Dim p As Integer
            If Asc(e.KeyChar) = 13 Then
                ' The purchase unit is copied before any validation, so it takes the typed text
                ' even when the unit is then rejected.
                Gridtxtpurchaseunit.TextBox1.Text = combounit.TextBox1.Text
                chkname()
                If combounit.TextBox1.Text = "" Then
                    MsgBox("Enter Unit", MsgBoxStyle.Information, MsgTitle)
                    Exit Sub
                End If
                sql = " Select Name FROM MstGen WHERE MstName = 'UNIT' and  Name =@Name"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@Name", combounit.TextBox1.Text)
                dr = cmd.ExecuteReader()
                ' An unknown unit stops here with focus back on the unit box, and no product group
                ' is created.
                If Not dr.Read Then
                    MsgBox("Enter Proper Unit", MsgBoxStyle.Information, MsgTitle)
                    combounit.Focus()
                    Exit Sub
                End If
                cn.Close()

                ' chkname counts PRODUCT GROUP rows named exactly like the unit; zero means the
                ' group must be created before it can be used.
                If chkname() > 0 Then
                    Gridtxtprodgrp.TextBox1.Text = combounit.TextBox1.Text
                    txtprodunit.Text = combounit.TextBox1.Text
                    txtpcs.Focus()
                Else
                    ' getid returns the next MstID in the current branch's block, e.g. 120006 when
                    ' 120005 is the highest for branch 12.
                    p = getid()
                    ' The new group uses the unit text as both Name and Det1Eng, with Det2Eng 0,
                    ' so the weight lookup below reads that 0 for a group created here.
                    cmd = New SqlCommand("insert into MstGen(MstID,Name,MstName,Det1Eng,Det2Eng) values(@MstID,@Name,'PRODUCT GROUP',@Name,0)", cn)
                    cmd.Parameters.AddWithValue("@MstID", Convert.ToString(p))
                    cmd.Parameters.AddWithValue("@Name", combounit.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    a = cmd.ExecuteNonQuery()
                    Gridtxtprodgrp.TextBox1.Text = combounit.TextBox1.Text
                    txtprodunit.Text = combounit.TextBox1.Text
                    cn.Close()
                End If
                ' The weight is pre-filled only for new items, so editing an existing item keeps
                ' the weight already on screen.
                If lblmode.Text = "INSERT MODE" Then
                    ' Only the group whose name equals the unit supplies the weight.
                    sql = "select Det2Eng from MstGen where MstName='PRODUCT GROUP' and name = @Name"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@Name", combounit.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    ' When no group row is found, txtweight and the focus are left unchanged.
                    If dr.Read Then
                        txtweight.Text = dr.GetString(0)
                        txtpcs.Focus()
                    End If
                    cn.Close()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Counts PRODUCT GROUP rows in MstGen whose Name equals the current unit text. It replaces
        ''' the shared cmd and leaves cn open.
        ''' </summary>
        Function chkname() As Integer
            cn.Close()
            cn.Open()
            cmd = New SqlCommand("select count(MstID) from MstGen where Name=@Name and MstName='PRODUCT GROUP'", cn)
            cmd.Parameters.AddWithValue("@Name", combounit.TextBox1.Text)
            Return Convert.ToInt32(cmd.ExecuteScalar())
        End Function

        ''' <summary>
        ''' Builds the next MstID for a PRODUCT GROUP in the current branch. MstID/10000 = branch
        ''' picks the branch's block under integer division: for branch 12, IDs 120000 to 129999
        ''' match. The highest match plus 1 is returned.
        ''' </summary>
        Function getid() As Integer
            cmd = New SqlCommand("select TOP 1 MstID as maxid from MstGen where MstName='PRODUCT GROUP' and MstID/10000=@Branch order by MstID desc", cn)
            cmd.Parameters.AddWithValue("@Branch", Convert.ToString(branch))
            cn.Close()
            cn.Open()
            Dim jj As String
            Dim reader As SqlDataReader = cmd.ExecuteReader
            If Not reader.Read Then
                ' An empty block starts the branch at its number followed by 0001, by string
                ' concatenation: branch 12 gives 120001 and branch 3 gives 30001.
                jj = Convert.ToString(branch) & "0001"
            Else
                jj = Convert.ToString(reader.GetInt32(0) + 1)
            End If
            cn.Close()
            Return Convert.ToInt32(jj)
        End Function

        Private Sub Gridtxt1_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxt1.TKeyPress
            key13(Asc(e.KeyChar))
        End Sub

        Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Panel2.Paint
            GropboxRePaint(Panel2)
        End Sub

        Private Sub Frm106_Itemmaster_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
            FormRePaint(Me)
        End Sub

        Private Sub TabPage1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles TabPage1.Paint
            GropboxRePaint(TabPage1)
        End Sub

        Private Sub TabPage2_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles TabPage2.Paint
            GropboxRePaint(TabPage2)
        End Sub

        Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Panel1.Paint
            GropboxRePaint(Panel1)
        End Sub


        ''' <summary>
        ''' Enter on the monthly-report check box moves focus to the browse button.
        ''' </summary>
        Private Sub chkmonthlyreport_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkmonthlyreport.KeyPress
            If Asc(e.KeyChar) = 13 Then
                BtnBrowse.Focus()
            End If
        End Sub

        ''' <summary>
        ''' txtreorderlvl holds the minimum rate, so Enter moves on only when max &gt;= min. Val
        ''' reads the leading number and treats blank as 0. For example, max 150 with min 200 is
        ''' rejected, while both blank passes.
        ''' </summary>
        Private Sub txtrate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtrate.KeyPress
            If Asc(e.KeyChar) = 13 Then
                If Val(txtrate.Text) >= Val(txtreorderlvl.Text) Then
                    txtdrawingno.Focus()
                Else
                    MsgBox("Enter Maximum Rate >= Minimum Rate ")
                    txtrate.Focus()
                End If
            End If
        End Sub

        Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
            ' Save is enabled only when URights.Add is nonzero, before newdata resets the form for
            ' a new entry.
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
            newdata()
        End Sub

        ''' <summary>
        ''' MenuItm.Tag picks what Save does. "116" and "118" approve the selected grid row and
        ''' return. Every other tag, including "104" after its optional SMS step, goes on to the
        ''' rights check and savedata.
        ''' </summary>
        Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
            If MenuItm.Tag = "104" Then
                ' The company short name becomes the prefix of the SMS text and the CmpShortName
                ' key of the queued row.
                Dim cmdtemp As New SqlClient.SqlCommand("SELECT ShortName FROM MstCmp where CmpNo=@CmpNo", cn)
                cmdtemp.Parameters.AddWithValue("@CmpNo", If(branchno, ""))
                cn.Close()
                cn.Open()
                sname = NullStr(cmdtemp.ExecuteScalar())
                cn.Close()
                If sendsms.Visible = True And sendsms.Checked = True Then
                    Dim poano As String = ""
                    ' The text has the form {short:IA:code:itemno:name}. For example, short name
                    ' ABC, code 123, item number P-9 and name BOLT give {ABC:IA:123:P-9:BOLT}.
                    SMS_String = ""
                    SMS_String = SMS_String & "{"
                    SMS_String = SMS_String & sname
                    SMS_String = SMS_String & ":IA"
                    SMS_String = SMS_String & ":"
                    SMS_String = SMS_String & txtcode.Text.Trim
                    SMS_String = SMS_String & ":" & txtitemno.Text
                    SMS_String = SMS_String & ":" & txtitemnamee.Text.Trim
                    SMS_String = SMS_String & "}"
                    ' Only the first approver row is used. An empty SMSApproval table leaves
                    ' SMSApprovalName and SMSMobileNumber holding their earlier values.
                    For i = 0 To SMSApproval.Tables(0).Rows.Count - 1
                        SMSApprovalName = NullStr(SMSApproval.Tables(0).Rows(i).Item("UserNm"))
                        SMSMobileNumber = NullStr(SMSApproval.Tables(0).Rows(i).Item("Mobile"))
                        Exit For
                    Next
                    ' The box shows the text, its length and the recipient before the message is
                    ' queued. It is OK-only, so it cannot cancel the queuing.
                    MsgBox(SMS_String & vbCr & " Character : " & SMS_String.Length & vbCr & " Send To : " & SMSApprovalName & vbCr & " Mobile : " & SMSMobileNumber, MsgBoxStyle.OkOnly, MsgTitle)
                    ' The delete removes the item's still-unsent IA message for this company; rows
                    ' with Status 'Y' are kept. The new row gets Status '', which the next save's
                    ' delete also matches, so re-saving replaces the pending message.
                    sql = "Delete From SMS001.DBO.SendSMS Where CmpShortName=@CmpShortName and EntNo=@EntNo and EntTyp='IA' and (Status<>'Y' or Status is Null)"
                    sql = sql & vbCr & "Insert Into SMS001.DBO.SendSMS (CmpShortName,MobileNo,EntTyp,EntNo,SMSText,Rdt,Status) Values(@CmpShortName,@MobileNo,'IA',@EntNo,@SMSText,Getdate(),'')"
                    CmdCommit.CommandText = sql
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@CmpShortName", If(sname, ""))
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                    CmdCommit.Parameters.AddWithValue("@MobileNo", If(SMSMobileNumber, ""))
                    CmdCommit.Parameters.AddWithValue("@SMSText", SMS_String)
                    CmdCommit.Connection = ConCommit
                    CmdCommit.Connection.Close()
                    CmdCommit.Connection.Open()
                    CmdCommit.ExecuteNonQuery()
                    CmdCommit.Parameters.Clear()
                End If
            ElseIf MenuItm.Tag = "116" Then
                ConCommit.Close()
                ConCommit.Open()

                Dim JobNo As String
                JobNo = dgvitem.Item("ItemNme", dgvitem.CurrentRow.Index).Value
                CmdCommit.CommandText = "UPDATE MstItm set approve='1' where ItemNme=@ItemNme"
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@ItemNme", JobNo)
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()
                CmdCommit.Parameters.Clear()
                ConCommit.Close()
                MsgBox("Item Approved ", MsgBoxStyle.OkOnly, MsgTitle)
                fillgrid()
                DispItm()
                Exit Sub
            ElseIf MenuItm.Tag = "118" Then
                ConCommit.Close()
                ConCommit.Open()

                Dim JobNo As String
                Dim maxrate, minrate As Double

                JobNo = dgvitem.Item("ItemNme", dgvitem.CurrentRow.Index).Value
                minrate = dgvitem.Item("Min. Rate", dgvitem.CurrentRow.Index).Value
                maxrate = dgvitem.Item("Max. Rate", dgvitem.CurrentRow.Index).Value
                ' Two statements run in one batch. The grid's min rate goes to Reorderlvl and its
                ' max rate to Rate, the same roles as txtreorderlvl and txtrate. The rate request
                ' is then marked 'A' by its Entno.
                CmdCommit.CommandText = "UPDATE MstItm set Reorderlvl=@MinRate,Rate= @MaxRate where ItemNme=@ItemNme Update TrnItemRate Set Approve = 'A' Where Entno = @Entno"
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@MinRate", minrate)
                CmdCommit.Parameters.AddWithValue("@MaxRate", maxrate)
                CmdCommit.Parameters.AddWithValue("@ItemNme", JobNo)
                CmdCommit.Parameters.AddWithValue("@Entno", dgvitem.Item("Entno", dgvitem.CurrentRow.Index).Value)
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()
                CmdCommit.Parameters.Clear()
                ConCommit.Close()
                MsgBox("Item Rate Approved ", MsgBoxStyle.OkOnly, MsgTitle)

                fillgrid()
                DispItm()
                Exit Sub
            End If
            ' Insert mode needs the Add right and any other mode needs Edit. The result is stored
            ' in btnsave1.Enabled, which also acts as the gate below.
            If lblmode.Text.ToUpper = "INSERT MODE" Then
                btnsave1.Enabled = IIf(URights.Add = 0, False, True)
            Else
                btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
            End If
            ' Without the right, the form is reset with newdata and nothing is saved.
            If btnsave1.Enabled = False Then newdata()
            If btnsave1.Enabled = False Then Exit Sub
            ' ConCommit is reopened so that savedata starts with an open connection.
            ConCommit.Close()
            ConCommit.Open()
            savedata()
        End Sub

        Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
            ' Tag "104" deletes through deletedata. For any other tag, Delete only sets
            ' ChkActInact on MstItm rows with the selected item's name, and the rows stay in
            ' place.
            If MenuItm.Tag = "104" Then
                deletedata()
            Else
                ConCommit.Close()
                ConCommit.Open()

                Dim JobNo As String
                JobNo = dgvitem.Item("ItemNme", dgvitem.CurrentRow.Index).Value
                CmdCommit.CommandText = "UPDATE MstItm set ChkActInact='1' where ItemNme=@ItemNme"
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@ItemNme", JobNo)
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()
                CmdCommit.Parameters.Clear()
                ConCommit.Close()
                MsgBox("Item Approval Removed", MsgBoxStyle.OkOnly, MsgTitle)
                fillgrid()
                DispItm()
            End If
        End Sub

        Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
            exitform()

        End Sub

        ''' <summary>
        ''' Adds 990000 to every item code below 50001, e.g. 123 becomes 990123. That result no
        ''' longer meets the condition, so another click leaves it alone.
        ''' </summary>
        Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
            cn1.Execute("update MstItm set CdItem=CdItem + 990000 where cditem < 50001")
        End Sub

        Private Sub lbltitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbltitle.Click
            ' Button1 becomes visible only after a click on the title label.
            Button1.Visible = True
        End Sub

        Private Sub BtnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBrowse.Click
            Me.OpenFileDialog1.ShowDialog()

        End Sub

        ''' <summary>
        ''' Any key on the button opens the dialog, not only Enter.
        ''' </summary>
        Private Sub BtnBrowse_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BtnBrowse.KeyPress
            Me.OpenFileDialog1.ShowDialog()
        End Sub

        Private Sub BtnTranItmNm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTranItmNm.Click
            ' Opens the rename panel with the cursor in the old item number box.
            Panel1.Visible = True
            GridtxtOlditemno.TextBox1.Focus()
        End Sub

        Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
            Panel1.Visible = False
        End Sub

        Private Sub btnsaveitem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsaveitem.Click

            ' Both codes must be filled. The old code comes only from the two lookups below, so a
            ' typed number or name must be resolved with Enter first.
            If txtolditemcode.Text <> "" And txtnewitemcode.Text <> "" Then
                Try
                    Dim OldItem, NewItem, op, op1, op2, op3, op4, op5, op6 As Integer
                    ' BeginTransaction needs an open connection, so ConCommit is opened here only
                    ' when it is closed.
                    If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
                    Trans = ConCommit.BeginTransaction()
                    CmdCommit.Transaction = Trans
                    ' The three parameters are added once and shared by every statement below.
                    ' Statements that don't reference @PartNo ignore it.
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@NewCode", txtnewitemcode.Text)
                    CmdCommit.Parameters.AddWithValue("@OldCode", txtolditemcode.Text)
                    CmdCommit.Parameters.AddWithValue("@PartNo", Gridtxtnewitemno.TextBox1.Text)
                    'TRNINDENTL
                    sql = "update TrnIndentL set CdItem=@NewCode where CdItem=@OldCode "
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    OldItem = CmdCommit.ExecuteNonQuery()
                    'TrnPOL
                    sql = "update TrnPOL set CdItem=@NewCode where CdItem=@OldCode "
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    NewItem = CmdCommit.ExecuteNonQuery()
                    'Deliveryschd
                    sql = "update TrnPOL1 set Itemcode=@NewCode where Itemcode=@OldCode "
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    op6 = CmdCommit.ExecuteNonQuery()

                    'TrnMINL
                    sql = "update TrnMINL set CdItem=@NewCode where CdItem=@OldCode "
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    op = CmdCommit.ExecuteNonQuery()
                    'TrnIssueL
                    sql = "update TrnIssueL set CdItem=@NewCode where CdItem=@OldCode "
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    op1 = CmdCommit.ExecuteNonQuery()
                    'TrnSubIssueL
                    sql = "update TrnSubIssueL set CdItem=@NewCode where CdItem=@OldCode "
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    op2 = CmdCommit.ExecuteNonQuery()
                    'TrnGPRL
                    sql = "update TrnGPRL set CdItem=@NewCode where CdItem=@OldCode "
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    op3 = CmdCommit.ExecuteNonQuery()
                    'TRNEQPL
                    sql = "update TrnEQPL set Itemcode=@NewCode, Partno=@PartNo where Itemcode=@OldCode "
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    op4 = CmdCommit.ExecuteNonQuery()
                    ' This update runs on cn1, a separate ADO connection that is not enlisted in
                    ' Trans, so it is executed only after Trans.Commit, once the transaction's
                    ' locks are released. The ? placeholders are
                    ' positional, so the parameters must be appended in the order NewCode, PartNo,
                    ' OldCode.
                    Dim adoCmd As New ADODB.Command
                    adoCmd.ActiveConnection = cn1
                    adoCmd.CommandText = "update TrnEQPL set Itemcode=?, Partno=? where Itemcode=? "
                    ' Each value is sent as a wide string of up to 4000 characters, so codes reach
                    ' the database as text.
                    adoCmd.Parameters.Append(adoCmd.CreateParameter("NewCode", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 4000, txtnewitemcode.Text))
                    adoCmd.Parameters.Append(adoCmd.CreateParameter("PartNo", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 4000, Gridtxtnewitemno.TextBox1.Text))
                    adoCmd.Parameters.Append(adoCmd.CreateParameter("OldCode", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 4000, txtolditemcode.Text))
                    'TRNFGML
                    sql = "update TrnFGML set CdItem=@NewCode where CdItem=@OldCode "
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    op5 = CmdCommit.ExecuteNonQuery()
                    'TrnFGIInwardL
                    sql = "update TrnFGIInwardL set CdItem=@NewCode where CdItem=@OldCode "
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    op5 = CmdCommit.ExecuteNonQuery()
                    ' Commit makes every SQL update above permanent together. If any of them
                    ' threw, the Catch rolls them all back and none apply.
                    Trans.Commit()
                    ' Execute's argument receives ADO's affected-row count, which overwrites op4.
                    adoCmd.Execute(op4)
                    MsgBox("Data Transfer Successfully!!", MsgBoxStyle.Information, MsgTitle)
                    ' After a successful transfer the panel is cleared, which also empties both
                    ' code boxes so a second click does nothing.
                    clearpanel1()
                Catch ex As Exception
                    Try
                        ' After Commit, Trans.Connection is Nothing. An error from the ADO update
                        ' therefore skips the rollback, and the committed SQL changes remain.
                        If Not (Trans Is Nothing) AndAlso Not (Trans.Connection Is Nothing) Then
                            Trans.Rollback()
                        End If
                    Catch ex2 As SqlException
                        If Not (Trans.Connection Is Nothing) Then
                            MsgBox("An exception of type " & ex2.GetType().ToString() & " was encountered while attempting to roll back the transaction.")

                        End If
                    End Try

                    ' The user sees only the exception's type name, not its message.
                    MsgBox("Data Not Transfered " & Chr(13) & "An exception of type " & ex.GetType().ToString() & " was encountered while Transfering the data.")
                    Exit Sub
                Finally
                    ' Finally also runs after the Exit Sub in Catch. On every path it leaves
                    ' ConCommit closed and CmdCommit disposed with no parameters.
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Dispose()
                    ConCommit.Close()
                    If Not Trans Is Nothing Then Trans.Dispose()

                End Try

            End If
        End Sub

        ''' <summary>
        ''' Clears the old and new number, name and code fields of the rename panel. It calls
        ''' gridvis on each lookup box after emptying it.
        ''' </summary>
        Private Sub clearpanel1()

            Gridtxtolditemname.TextBox1.Text = ""
            Gridtxtolditemname.gridvis()
            GridtxtOlditemno.TextBox1.Text = ""
            GridtxtOlditemno.gridvis()
            txtolditemcode.Text = ""
            Gridtxtnewitemname.TextBox1.Text = ""
            Gridtxtnewitemname.gridvis()
            Gridtxtnewitemno.TextBox1.Text = ""
            Gridtxtnewitemno.gridvis()
            txtnewitemcode.Text = ""


        End Sub

        ''' <summary>
        ''' Enter in the old item number box looks the number up in MstItm. A hit fills the old name
        ''' and old code and moves to the new item number. A blank box sends focus to the old name
        ''' box instead.
        ''' </summary>
        Private Sub Gridtxtitemno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtOlditemno.TKeyPress

            Dim i As Integer = 0
            If Asc(e.KeyChar) = 13 Then
                If GridtxtOlditemno.TextBox1.Text <> "" Then
                    sql = "select ItemNo from MstItm where ItemNo=@ItemNo"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@ItemNo", GridtxtOlditemno.TextBox1.Text)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        ' Convert.ToString of DBNull gives "", so nulls are caught by the IsDBNull
                        ' test; And evaluates both sides. A stored value of a single space counts
                        ' as not found.
                        If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                            i = 1
                        Else
                            i = 0
                        End If
                    End If
                    cn.Close()
                    ' Only a confirmed number leads to the second query. An unknown number leaves
                    ' the fields untouched and focus where it was.
                    If i = 1 Then
                        sql = "select ItemNmE,Cditem from MstItm where ItemNo=@ItemNo"
                        cn.Close()
                        cn.Open()
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@ItemNo", GridtxtOlditemno.TextBox1.Text)
                        dr = cmd.ExecuteReader
                        If dr.Read Then
                            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                                Gridtxtolditemname.TextBox1.Text = dr.GetString(0)
                                ' CdItem is read as a 64-bit integer and shown as text. That text
                                ' is what btnsaveitem sends as @OldCode. If several items share
                                ' the number, only the first row read is used.
                                txtolditemcode.Text = dr.GetInt64(1)

                                Gridtxtolditemname.gridvis()
                                Gridtxtnewitemno.Focus()
                            End If
                        End If
                        cn.Close()
                    End If
                Else
                    Gridtxtolditemname.TextBox1.Focus()
                End If
                Exit Sub
            End If
        End Sub

        ''' <summary>
        ''' Mirror of the number lookup, keyed on the English item name. A hit fills the old item
        ''' number and old code, then moves to the new item number.
        ''' </summary>
        Private Sub Gridtxtolditemname_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtolditemname.TKeyPress
            Dim i As Integer = 0
            If Asc(e.KeyChar) = 13 Then
                If Gridtxtolditemname.TextBox1.Text <> "" Then
                    sql = "select ItemNmE from MstItm where ItemNmE=@ItemNmE"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@ItemNmE", Gridtxtolditemname.TextBox1.Text)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                            i = 1
                        Else
                            i = 0
                        End If
                    End If
                    cn.Close()
                    If i = 1 Then
                        sql = "select ItemNo,Cditem from MstItm where ItemNmE=@ItemNmE"
                        cn.Close()
                        cn.Open()
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@ItemNmE", Gridtxtolditemname.TextBox1.Text)
                        dr = cmd.ExecuteReader
                        If dr.Read Then
                            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then

                                ' The item number is read with GetString, so ItemNo is expected to
                                ' be a text column.
                                GridtxtOlditemno.TextBox1.Text = dr.GetString(0)
                                txtolditemcode.Text = dr.GetInt64(1)

                                GridtxtOlditemno.gridvis()
                                Gridtxtnewitemno.TextBox1.Focus()
                            End If
                        End If
                        cn.Close()
                    End If
                Else
                    ' With both boxes blank, Enter here warns and returns to the number box. Enter
                    ' there with the box still blank sends focus back to the name box.
                    MsgBox("Please Enter The old Item No OR Old Item Name !!", MsgBoxStyle.Information, MsgTitle)
                    GridtxtOlditemno.TextBox1.Focus()
                End If
            Else
                ' Keys other than Enter are ignored.
                Exit Sub

            End If
        End Sub

#Region " Windows Form designer generated code "


#End Region
    End Class

End Namespace
