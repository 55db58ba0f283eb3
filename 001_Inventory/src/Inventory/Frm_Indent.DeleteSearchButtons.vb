' Handles the indent form's cancel-approval and delete button, the search, find, close and exit
' buttons, panel repainting, and item-code entry in the grid. The delete button writes through
' ConCommit and CmdCommit inside one transaction, while its lookups run separately on the shared
' cn connection with cmd1 and dr, outside that transaction. With the "Approve Indent" title it
' resets an approved indent to pending, and in edit mode it marks the indent header deleted
' (IsEditDel 'D'). Both paths stop when a current purchase order already references the indent.
' The search and close buttons swap Panel1 and Panel2 according to flagapproveindent.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic

Namespace Inventory
Partial Public Class Frm_Indent
    Inherits System.Windows.Forms.Form

    'Security Rights
    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        ' u receives the row count of the soft-delete update below and gates the success message,
        ' so it is reset for each click; the cancel-approval path never sets it.
        u = 0
        ' BeginTransaction needs an open connection, and the connection is opened only when closed
        ' so an already open one is reused.
        If ConCommit.State = ConnectionState.Closed Then
            ConCommit.Open()
        End If
        Trans = ConCommit.BeginTransaction()
        ' Every CmdCommit statement in this handler runs under this transaction, so the line
        ' updates and header update commit or roll back together.
        CmdCommit.Transaction = Trans
        Try
            ' The month-closed check covers both the cancel and delete paths; exiting here still
            ' runs the Finally block, which closes ConCommit and disposes the transaction without
            ' a commit.
            If ChkMonthEnd("INDENT", dtpicker.Text) = True Then
                MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
                Exit Sub
            End If
            'You can not indent the item against which PO is already created
            If lbltitle.Text = "Approve Indent" Then
                ' The title text selects the cancel-approval path.
                If (MsgBox("Are U Sure Want To Cancel", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes) Then
                    ' Finds a current purchase order (IsEditDel 'C') whose TrnPOL1 lines point at
                    ' this indent's number, series and branch; column 0 is read as Int64 and
                    ' column 1 as a string, so series S1 and number 25 show as "S1  25".
                    cmd1 = New SqlCommand("SELECT DISTINCT dbo.TrnIndent.CdIndNo, dbo.TrnIndent.Series FROM dbo.TrnIndent INNER JOIN dbo.TrnPOL1 ON dbo.TrnIndent.EntNo = dbo.TrnPOL1.IndentEntno INNER JOIN TrnPurchaseOrder ON TrnPOL1.EntNo = TrnPurchaseOrder.EntNo WHERE dbo.TrnIndent.CdIndNo = @CdIndNo AND dbo.TrnIndent.Series = @Series and TrnIndent.Branchno=@Branchno AND (TrnPurchaseOrder.IsEditDel = 'C')", cn)
                    cmd1.Parameters.AddWithValue("@CdIndNo", txtindentno.Text)
                    cmd1.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
                    cmd1.Parameters.AddWithValue("@Branchno", If(branchno, ""))
                    ' Closing before opening resets the shared cn so a reader left open by earlier
                    ' code cannot block this query.
                    cn.Close()
                    cn.Open()
                    dr = cmd1.ExecuteReader
                    If dr.Read = True Then
                        MsgBox("PO Is Already Created Of Indent No='" & dr.GetString(1).ToString & Space(2).ToString & dr.GetInt64(0).ToString & "' So You Can't Cancel", MsgBoxStyle.OkOnly, MsgTitle)
                        cn.Close()
                        Exit Sub
                    End If
                    cn.Close()
                    ' Lists the AutoNo of every current line of this indent; each is zeroed while
                    ' the reader on cn stays open, which works because the writes go through the
                    ' separate ConCommit connection.
                    cmd1 = New SqlCommand(" SELECT dbo.TrnIndentL.AutoNo FROM dbo.TrnIndent INNER JOIN dbo.TrnIndentL ON dbo.TrnIndent.EntNo = dbo.TrnIndentL.EntNo WHERE dbo.TrnIndent.IsEditDel = 'C' AND dbo.TrnIndent.EntNo = @EntNo", cn)
                    cmd1.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                    cn.Open()
                    dr = cmd1.ExecuteReader()
                    While dr.Read
                        Dim iii As Integer = dr.GetInt32(0)
                        CmdCommit.Parameters.Clear()
                        ' Both approved quantities are set back to zero, so the line counts as
                        ' unapproved again.
                        CmdCommit.CommandText = "UPDATE trnindentl SET Appqty = '0',Appqtypo='0'  WHERE trnindentl.entno = @EntNo and trnindentl.autono=@AutoNo"
                        CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                        CmdCommit.Parameters.AddWithValue("@AutoNo", iii.ToString)
                        CmdCommit.Connection = ConCommit
                        CmdCommit.ExecuteNonQuery()
                    End While
                    CmdCommit.Parameters.Clear()
                    ' The header returns to status 'P' with the approver and approval date
                    ' blanked.
                    CmdCommit.CommandText = "Update trnindent set Appby=' ',Status='P',Appdt=' ' where entno=@EntNo and iseditdel='C'"
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                    CmdCommit.Connection = ConCommit
                    CmdCommit.ExecuteNonQuery()
                    cn.Close()
                    ' The form is then put back into the pending-approval view, with saving
                    ' disabled and the delete button labelled Cancel.
                    btnsave1.Enabled = False
                    cmbrecords.Text = "Pending"
                    Panel2.Top = 30
                    Panel2.Left = 4
                    Panel2.Show()
                    lbltitle.Text = "Approve Indent"
                    lblindentby.Text = "Approve Indent By"
                    Me.Text = "Frm_Approve_Indent"
                    lblapproveddt.Visible = True
                    dtpickerapproveddt.Visible = True
                    btndelete1.Text = "Cancel"
                End If
                cn.Close()
            End If
            ' This check is independent of the approve branch above, so if both the title and the
            ' mode match, both paths run in the same click.
            If lblmode.Text = "EDIT MODE" Then
                If MsgBox("Are U Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                    ' When appindoff is 1 the approval-status check is skipped; otherwise an
                    ' indent with status 'A' cannot be deleted.
                    If appindoff = 1 Then
                    Else
                        cmd1 = New SqlCommand("select status from TrnIndent where entno=@EntNo and TrnIndent.iseditdel='C' and TrnIndent.Branchno=@Branchno", cn)
                        cmd1.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                        cmd1.Parameters.AddWithValue("@Branchno", If(branchno, ""))
                        cn.Close()
                        cn.Open()
                        dr = cmd1.ExecuteReader()
                        If dr.Read Then
                            ' A value counts as a status only when it is neither a single space
                            ' nor null; other rows fall through and the delete proceeds.
                            If (Convert.ToString(dr.GetValue(0))) <> " " And Not dr.IsDBNull(0) Then
                                If dr.GetString(0) = "A" Then
                                    cn.Close()
                                    MsgBox("Approved Is Done Of Given Indent So You Can't Delete", MsgBoxStyle.OkOnly, MsgTitle)
                                    Exit Sub
                                End If
                            End If
                        End If
                        cn.Close()
                    End If
                    'You can not indent the item against which PO is already created
                    cmd1 = New SqlCommand("SELECT DISTINCT dbo.TrnIndent.CdIndNo, dbo.TrnIndent.Series FROM TrnIndent INNER JOIN TrnPOL1 ON TrnIndent.EntNo = TrnPOL1.IndentEntno INNER JOIN TrnPurchaseOrder ON TrnPOL1.EntNo = TrnPurchaseOrder.EntNo WHERE dbo.TrnIndent.CdIndNo = @CdIndNo AND dbo.TrnIndent.Series = @Series and TrnIndent.Branchno=@Branchno AND (TrnPurchaseOrder.IsEditDel = 'C')", cn)
                    cmd1.Parameters.AddWithValue("@CdIndNo", txtindentno.Text)
                    cmd1.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
                    cmd1.Parameters.AddWithValue("@Branchno", If(branchno, ""))
                    cn.Close()
                    cn.Open()
                    dr = cmd1.ExecuteReader
                    If dr.Read = True Then
                        MsgBox("PO Is Already Created Of Indent No='" & dr.GetString(1).ToString & Space(2).ToString & dr.GetInt64(0).ToString & "' So You Can't Delete", MsgBoxStyle.OkOnly, MsgTitle)
                        cn.Close()
                        Exit Sub
                    End If
                    cn.Close()
                    ' Resolves the department name shown in the grid to its MstGen id; if no row
                    ' is found, depid keeps whatever value it already held.
                    cmd1 = New SqlCommand("select mstid from mstgen where name=@Name and mstname='DEPARTMENT'", cn)
                    cmd1.Parameters.AddWithValue("@Name", gridtxtdepartment.TextBox1.Text)
                    cn.Open()
                    dr = cmd1.ExecuteReader
                    If dr.Read = True Then
                        If (Convert.ToString(dr.GetValue(0))) <> " " And Not dr.IsDBNull(0) Then
                            depid = dr.GetInt32(0)
                        Else
                            depid = ""
                        End If
                    End If
                    cn.Close()
                    ' Looks up the employee by name within that department, so the same name in
                    ' another department does not match; the id is read as Int64 into depid1.
                    cmd1 = New SqlCommand("select empid from mstemp where empnm=@EmpNm and depid=@DepId", cn)
                    cmd1.Parameters.AddWithValue("@EmpNm", gridtxtindentby.TextBox1.Text)
                    cmd1.Parameters.AddWithValue("@DepId", If(depid, ""))
                    cn.Open()
                    dr = cmd1.ExecuteReader
                    If dr.Read = True Then
                        If (Convert.ToString(dr.GetValue(0))) <> " " And Not dr.IsDBNull(0) Then
                            depid1 = dr.GetInt64(0)
                        Else
                            depid1 = ""
                        End If
                    End If
                    cn.Close()
                    ' The date picker text is reformatted as two-digit day, three-letter month and
                    ' four-digit year before being sent as @IndDate.
                    indentdt = VB6.Format(dtpicker.Text, "dd/mmm/yyyy")
                    CmdCommit.Parameters.Clear()
                    ' Soft delete: the header row stays in TrnIndent but is rewritten from the
                    ' form fields and flagged IsEditDel 'D', with the deleting user, host and
                    ' server time; the row is keyed by cdno, whereas the checks above used
                    ' txtcodeno.Text.
                    CmdCommit.CommandText = "update TrnIndent set IndTyp=@IndTyp,CdDept=@CdDept,Series=@Series,CdIndNo=@CdIndNo,IndDate=@IndDate,Remk=@Remk,IndBy=@IndBy,IsEditDel='D' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost,data='Ind' where Entno=@EntNo"
                    CmdCommit.Parameters.AddWithValue("@IndTyp", cmbindenttype.Text)
                    CmdCommit.Parameters.AddWithValue("@CdDept", If(depid, ""))
                    CmdCommit.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
                    CmdCommit.Parameters.AddWithValue("@CdIndNo", txtindentno.Text)
                    CmdCommit.Parameters.AddWithValue("@IndDate", If(indentdt, ""))
                    CmdCommit.Parameters.AddWithValue("@Remk", txtremarks.Text)
                    CmdCommit.Parameters.AddWithValue("@IndBy", If(depid1, ""))
                    CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString())
                    CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString())
                    CmdCommit.Parameters.AddWithValue("@EntNo", If(cdno, ""))
                    CmdCommit.Connection = ConCommit
                    ' Rows affected by the header update; zero means no row had that EntNo, and
                    ' then no success message appears.
                    u = CmdCommit.ExecuteNonQuery
                End If
            End If
            ' The commit covers whichever path ran; if neither ran, it commits an empty
            ' transaction.
            Trans.Commit()
            If u > 0 Then
                MsgBox("Data Is Deleted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                ' Clearing and generating the next code are wrapped separately, so a failure there
                ' is reported without reaching the outer Catch and its rollback of data already
                ' committed.
                Try
                    clear()
                    codegenerate()
                Catch ex As Exception
                    MsgBox("Error In New Code Generation" & vbCr & ex.ToString)
                End Try
            End If
            ConCommit.Close()
        Catch ee As Exception
            Try
                ' After a commit or rollback the transaction's Connection becomes Nothing, so the
                ' rollback is attempted only while the transaction is still active.
                If Trans.Connection IsNot Nothing Then
                    Trans.Rollback()
                End If
            Catch ex As SqlException
                If Trans.Connection IsNot Nothing Then
                    MsgBox("An exception of type " & ex.GetType().ToString() & _
                            " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            MsgBox("Data Not Deleted " & vbCr & "An exception of type " & ee.GetType().ToString() & _
                    " was encountered while inserting the data.")
        Finally
            ' Runs on every exit from the Try, including each Exit Sub, so the connection is
            ' closed and the transaction disposed however the handler ends.
            CmdCommit.Parameters.Clear()
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the search view: hides the row-delete checkbox, places Panel2 at the top-left corner,
    ''' sets the date range and loads the results.
    ''' </summary>
    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        chkDeleteRow.Visible = False
        chkDeleteRow.SendToBack()
        Panel2.Visible = True
        ' In approval mode the title set by that mode is kept instead of being replaced with
        ' "Indent Search".
        If flagapproveindent = 0 Then
            lbltitle.Text = "Indent Search"
        End If
        Panel2.Top = -1
        Panel2.Left = -1
        SetFromToDate()
        ' A rights value of 0 disables the button, and any other value enables it.
        btnsave1.Enabled = VB.IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = VB.IIf(URights.Del = 0, False, True)
        searching()
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub btnfind1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind1.Click
        ' Re-runs the search with the criteria currently entered on the panel.
        searching()
    End Sub

    ''' <summary>
    ''' Leaves the search view and restores the row-delete checkbox that the search button hid.
    ''' </summary>
    Private Sub btnclose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose1.Click
        chkDeleteRow.Visible = True
        chkDeleteRow.BringToFront()

        ' In approval mode the form has no indent entry view to return to, so it closes; otherwise
        ' Panel1 is shown again.
        If flagapproveindent = 1 Then
            Me.Close()
        Else
            Panel1.Visible = True
            Panel2.Visible = False
            If flagapproveindent = 0 Then
                lbltitle.Text = "Indent"
            End If
        End If
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        ' Each panel's Paint event delegates to the same GropboxRePaint routine, passing its own
        ' panel.
        GropboxRePaint(Panel2)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel7_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel7.Paint
        GropboxRePaint(Panel7)
    End Sub
    ''' <summary>
    ''' Acts only on Enter (character 13) in the grid's item-code cell.
    ''' </summary>
    Private Sub griditemcode_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles griditemcode.TKeyPress
        If Asc(e.KeyChar) = 13 Then

            ' An empty code ends item entry and moves focus to the remarks box.
            If griditemcode.TextBox1.Text = "" Then
                LBMessage.Text = "Enter The Remarks"
                griditemcode.Visible = False
                txtremarks.Focus()
                Exit Sub
            End If
            Dim ttemp As String = ""
            ' Accepts only an active (ChkActInact 0), approved item with a non-empty number that
            ' belongs to the department named in the grid.
            cmd1 = New SqlCommand("SELECT MstItm.ItemNmE FROM MstItm INNER JOIN MstGen ON MstItm.DeptCd = MstGen.MstID WHERE dbo.MstItm.ItemNo = @ItemNo AND MstItm.ChkActInact=0 and MstItm.Approve='1' and MstGen.Name = @DeptName AND MstGen.MstName = 'DEPARTMENT' AND  MstItm.ItemNo<>''", cn)
            cmd1.Parameters.AddWithValue("@ItemNo", griditemcode.TextBox1.Text)
            cmd1.Parameters.AddWithValue("@DeptName", gridtxtdepartment.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd1.ExecuteReader
            ' A matching item copies its name into the name editor and into the ItemNameForGrid
            ' column of the current MSF row; a null or single-space name clears both.
            If dr.Read = True Then
                If (Convert.ToString(dr.GetValue(0))) <> " " And Not dr.IsDBNull(0) Then
                    ttemp = dr.GetString(0)
                    griditemname.TextBox1.Text = ttemp
                    MSF.set_TextMatrix(MSF.Row, FillColumn.ItemNameForGrid, ttemp)
                Else
                    griditemname.TextBox1.Text = ""
                    MSF.set_TextMatrix(MSF.Row, FillColumn.ItemNameForGrid, "")
                End If
            Else
                ' An unknown code leaves focus on the code cell and returns before FillItem runs.
                MsgBox("Invalid Item No.")
                dr.Close()
                griditemcode.Focus()
                Exit Sub
            End If
            dr.Close()
            FillItem()
        End If
    End Sub

End Class
End Namespace
