' Keeps budget amounts in TrnBudget, one current row (IsEditDel 'C') per department, type and
' month. Load clears the form, reads the next entry number into entno, fills the MSF grid and sets
' the buttons from URights. Choosing a grid row copies it into the fields, stores its EntNo in
' OldEntno and switches lblmode to edit mode. Saving in insert mode adds a row under entno. In
' edit mode, one transaction marks the old row 'E' and inserts a new 'C' row under entno, while
' delete marks the old row 'D'. After each successful change the grid is refilled, the form
' cleared and a new entno read.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Public Class Frm_Budget
    Dim cmd As SqlCommand
    ''' <summary>
    ''' Shared SQL text buffer, overwritten by every method that builds a query.
    ''' </summary>
    Dim str01 As String = ""
    Dim qty, rate, amt As Double
    ''' <summary>
    ''' entno is the number the next saved row will take, OldEntno is the grid row being edited, and
    ''' deptid is looked up from the department name before insert, update and search.
    ''' </summary>
    Dim entno, k, row, OldEntno, deptid As Integer
    Dim monthyr01 As String = ""
    Dim date01 As Object
    ''' <summary>
    ''' Filled by Get_Right in the Load handler, and read again by the save and delete buttons.
    ''' </summary>
    Dim URights As URR
    Private Sub Frm_Budget_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CenterForm(Me)
        ServerDate()
        Call ClrForm()

        ' The department picker lists the distinct mstgen names whose mstname is 'Department'.
        gridtxtDept.DbQuery = "select distinct name from mstgen where mstname='Department'"
        gridtxtDept.fieldnm = "name"
        gridtxtDept.TabNm = "mstgen"
        Call codegenerate()
        Call fillmsf()
        '------------- Code For User Right 
        Get_Right(UserCode, MDIParent1.BudgetToolStripMenuItem.Tag, branch, 1, URights)
        ' Builds a letter code from the rights. For example, Add and Edit alone give "AE".
        Dim st As String = ""
        If URights.Add = 1 Then st = st & "A"
        If URights.Edit = 1 Then st = st & "E"
        If URights.Del = 1 Then st = st & "D"
        If URights.Fshow = 1 Then st = st & "F"
        If URights.VEIW = 1 Then st = st & "V"
        If URights.Printing = 1 Then st = st & "P"
        LblRight.Text = st
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        ' Save stays enabled if either right is held; btnsave1_Click checks the right for the
        ' current mode again.
        If URights.Edit = 0 And URights.Add = 0 Then btnsave1.Enabled = False Else btnsave1.Enabled = True
    End Sub


    '*********** Clearing The Form
    Public Sub ClrForm()
        gridtxtDept.TextBox1.Clear()
        CmbType.SelectedIndex = 0
        txtAmt.Clear()
        ' Resets the month picker to the first of January of seryear.
        MonthYr.Value = "01/01/" & seryear
        ' Hides grid columns 2, 4, 6, 8, 9 and 10. Columns 1, 3, 5 and 7 show department, type,
        ' amount and month. Column 10 still holds the EntNo that FillTaxtBox reads.
        MSF.ColWidth(2) = 0 : MSF.ColWidth(4) = 0 : MSF.ColWidth(6) = 0 : MSF.ColWidth(8) = 0 : MSF.ColWidth(9) = 0
        MSF.ColWidth(10) = 0
        ' The save and delete handlers compare this exact text to decide what to do.
        lblmode.Text = "INSERT MODE"
        gridtxtDept.Focus()
    End Sub


    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        frmset(Me)
    End Sub


    Public Sub codegenerate()
        Try
            ' EntNo carries the branch above the last six digits, so EntNo/1000000 selects the
            ' branch's numbers. For example, with branch 3 and a top number of 3000041, the next
            ' number is 3000042.
            cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select top 1 EntNo from TrnBudget where EntNo/1000000='" & Convert.ToString(branch) & "' order by EntNo desc ", cn)
            cn.Close()
            cn.Open()
            Dim lastNo As String = Convert.ToString(cmd.ExecuteScalar())
            ' ExecuteScalar gives Nothing when no row matches, and Convert.ToString turns that
            ' into an empty string.
            If lastNo = "" Then
                ' The first number in a branch is the branch followed by 000001, so branch 3 gives
                ' 3000001. The text is converted implicitly to Integer.
                entno = (Convert.ToString(branch) & "000001")
            Else
                entno = Convert.ToString(Convert.ToInt32(lastNo) + 1)
            End If
            cn.Close()
        Catch ex As Exception
            ' On any failure entno is set to 0, and saving is held until a number is read.
            entno = 0
            MsgBox(ex.Message)
        End Try
        ' Also closes the connection after the catch path.
        cn.Close()
    End Sub
    Private Sub Frm112_Opening_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
    Private Sub fillmsf()
        Dim i As Integer = 1
        ' Reads only current ('C') rows, joined to their department name and sorted by department
        ' id.
        str01 = "SELECT MstGen.Name AS Dept, TrnBudget.Type, TrnBudget.Amt, TrnBudget.[Mnth/Yr], TrnBudget.EntNo " & _
               "FROM TrnBudget INNER JOIN MstGen ON TrnBudget.Dept = MstGen.MstID " & _
               "WHERE (TrnBudget.IsEditDel = 'C') AND (MstGen.MstName = 'department')" & _
               "ORDER BY TrnBudget.Dept"
        fillreder(str01)
        ' Resetting to one row and then two leaves the header plus one blank row to write into.
        MSF.Rows = 1
        MSF.Rows = 2
        If dr5.HasRows Then
            While dr5.Read()
                Dim dtp As String
                MSF.TextMatrix(MSF.Row, 0) = i.ToString
                ' A cell is written only when the value is not DBNull and its text is not a single
                ' space; otherwise it keeps whatever the row held.
                If (Convert.ToString(dr5.GetValue(0)) <> " ") And (Not (dr5.IsDBNull(0))) Then MSF.TextMatrix(MSF.Row, 1) = dr5.GetString(0)
                If (Convert.ToString(dr5.GetValue(1)) <> " ") And (Not (dr5.IsDBNull(1))) Then MSF.TextMatrix(MSF.Row, 3) = dr5.GetString(1)
                If (Convert.ToString(dr5.GetValue(2)) <> " ") And (Not (dr5.IsDBNull(2))) Then MSF.TextMatrix(MSF.Row, 5) = dr5.GetValue(2)
                ' Month is shown as MMM/yyyy, and FillTaxtBox later puts this text back into
                ' MonthYr.
                If (Convert.ToString(dr5.GetValue(3)) <> " ") And (Not (dr5.IsDBNull(3))) Then dtp = VB6.Format(dr5.GetValue(3), "MMM/yyyy") : MSF.TextMatrix(MSF.Row, 7) = dtp
                If (Convert.ToString(dr5.GetValue(4)) <> " ") And (Not (dr5.IsDBNull(4))) Then MSF.TextMatrix(MSF.Row, 10) = dr5.GetValue(4)
                ' Appends a row after each record, so the grid always ends with a blank row whose
                ' column 10 is empty.
                MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1
                i = i + 1
            End While
        End If
    End Sub

    Private Sub gridtxtdept_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtDept.TKeyPress
        ' Enter on an empty department keeps focus there; otherwise it tabs on.
        If Asc(e.KeyChar) = Keys.Enter Then
            If gridtxtDept.TextBox1.Text.Trim().Length > 0 = False Then
                MsgBox("Please Select any one Department")
                gridtxtDept.Focus()
                Exit Sub
            End If
            SendKeys.Send("{tab}")
        End If
    End Sub
    Private Sub Insertproc()
        ' The same dd/MMM/yyyy text is used for the duplicate check and for the inserted value.
        monthyr01 = VB6.Format(MonthYr.Text, "dd/MMM/yyyy")
        ' Doubling quotes lets a name that contains an apostrophe match.
        str01 = "select mstid from mstgen where mstname='department' and name='" & gridtxtDept.TextBox1.Text.Replace("'", "''") & "'"
        deptid = CmdExeScalar(str01)
        ' The duplicate check is done here rather than in the insert.
        If AlreadyBudgeted(0) Then Exit Sub

        ' Val reads the leading number, so "12.5x" gives 12.5. The invariant culture writes the
        ' decimal separator as a dot.
        str01 = "insert into TrnBudget (entno,dept,type,[mnth/yr],amt,iseditdel,cduser,host) values (" & entno & "," & deptid & ",'" & CmbType.Text & "','" & monthyr01 & "'," & Val(txtAmt.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ", 'C', '" & UserCode & "','" & host1.ToString & "')"
        commexe(str01)
        MsgBox("Date Save Successfully")
        Call fillmsf()
        Call ClrForm()
        ' A fresh number is read so the next entry does not reuse entno.
        Call codegenerate()

    End Sub

    ''' <summary>
    ''' One current row is allowed per department, type and month. A nonzero exceptEntno leaves
    ''' out that row, the one being edited. A duplicate is reported and gives True.
    ''' </summary>
    Private Function AlreadyBudgeted(ByVal exceptEntno As Integer) As Boolean
        str01 = "select distinct dept,type,[mnth/yr] from trnbudget where iseditdel='C'"
        ' Leaving out the row being replaced lets an edit that keeps the same department, type and
        ' month pass.
        If exceptEntno <> 0 Then str01 = str01 & " and entno<>" & exceptEntno
        fillreder(str01)
        If dr5.HasRows Then
            While dr5.Read()
                ' The stored month is formatted like monthyr01 so that both sides compare as the
                ' same text.
                If deptid = dr5.Item(0) And CmbType.SelectedItem = dr5.Item(1) And monthyr01 = (VB6.Format(dr5.Item(2), "dd/MMM/yyyy")) Then
                    MsgBox("This Month and Year, Department: " & gridtxtDept.TextBox1.Text & " and Type: " & CmbType.SelectedItem & " Already Exist")
                    gridtxtDept.Focus()
                    Return True
                End If
            End While
        End If
        Return False
    End Function
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' Re-reads the right for the current mode. Without it, the button is disabled and the form
        ' is cleared.
        If lblmode.Text.ToUpper = "INSERT MODE" Then btnsave1.Enabled = IIf(URights.Add = 0, False, True) Else btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        If btnsave1.Enabled = False Then
            Call ClrForm()
            Exit Sub
        End If
        If btnsave1.Enabled = False Then Exit Sub
        ' Val gives 0 for blank or non-numeric text, so those are rejected like a zero amount.
        If Val(txtAmt.Text) <= 0 Then
            MsgBox("You can't enter Amount Less Then '0' or Equal '0'", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, devlop) : txtAmt.SelectAll() : txtAmt.Focus() : Exit Sub
        End If
        ' Retries number generation once, and stops if it still yields 0.
        If entno = 0 Then Call codegenerate()
        If entno = 0 Then Exit Sub
        ' Answering No leaves the form and mode unchanged.
        If lblmode.Text = "INSERT MODE" Then
            If MsgBox("Are U Sure Want To Insert", MsgBoxStyle.YesNo, devlop) = MsgBoxResult.Yes Then
                Insertproc()
                Exit Sub
            End If
        ElseIf lblmode.Text = "EDIT MODE" Then
            If MsgBox("Are U Sure Want To Update", MsgBoxStyle.YesNo, devlop) = MsgBoxResult.Yes Then
                Updateproc()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Edits keep history: the old row is marked 'E' with the user, time and host, and the new
    ''' values go in as a new 'C' row under entno.
    ''' </summary>
    Private Sub Updateproc()
        Dim a As Integer
        monthyr01 = VB6.Format(MonthYr.Text, "dd/MMM/yyyy")
        str01 = "select mstid from mstgen where mstname='department' and name='" & gridtxtDept.TextBox1.Text.Replace("'", "''") & "'"
        deptid = CmdExeScalar(str01)
        If AlreadyBudgeted(OldEntno) Then Exit Sub
        Try


            ' Both statements run on ConCommit inside one transaction, so either both apply or
            ' neither does.
            If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
            Trans = ConCommit.BeginTransaction()
            CmdCommit.Transaction = Trans
            sql = "Update TrnBudget set iseditdel='E' ,DelCdUser='" & UserCode.ToString & "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' where entno=" & OldEntno & ""
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            ' The success message and refresh below depend on this count of rows marked.
            a = CmdCommit.ExecuteNonQuery()
            ' Same insert as Insertproc, but sent on the transaction's command.
            str01 = "insert into TrnBudget (entno,dept,type,[mnth/yr],amt,iseditdel,cduser,host) values (" & entno & "," & deptid & ",'" & CmbType.Text & "','" & monthyr01 & "'," & Val(txtAmt.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ", 'C', '" & UserCode & "','" & host1.ToString & "')"
            CmdCommit.CommandText = str01
            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()
            Trans.Commit()
        Catch ex As Exception
            Try
                ' Rollback is tried only while the transaction still has a connection; a failed
                ' rollback is reported separately from the update error.
                If Trans.Connection IsNot Nothing Then
                    Trans.Rollback()
                End If
            Catch ex2 As SqlException
                If Trans.Connection IsNot Nothing Then
                    MsgBox("An exception of type " + ex2.GetType().ToString() + " was encountered while attempting to roll back the transaction.")
                End If
            End Try

            MsgBox("Data Not Updated  " + vbCr + "An exception of type " + ex.GetType().ToString() + " was encountered while Updating the data.")
            ' The Finally block still runs before the method leaves.
            Exit Sub
        Finally
            ' Runs on success and on failure, releasing the command and closing the connection.
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try
        ' If no row matched OldEntno, no message is shown and the form keeps its values.
        If a > 0 Then
            MsgBox("Record Is Successfully Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
            Call fillmsf()
            Call ClrForm()
            Call codegenerate()
        End If
        cn.Close()
    End Sub
    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        ' Delete acts only on a row picked from the grid (edit mode); in insert mode the click
        ' does nothing.
        If lblmode.Text = "EDIT MODE" Then
            If MsgBox("Are U Sure Want To Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Try
                    If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
                    Trans = ConCommit.BeginTransaction()
                    CmdCommit.Transaction = Trans
                    ' Soft delete: the row is marked 'D' with user, time and host, so the 'C'
                    ' filter in the grid queries drops it.
                    sql = "Update TrnBudget set IsEditDel='D' ,DelCdUser='" & UserCode.ToString & "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' where EntNo=" & OldEntno & ""
                    CmdCommit.CommandText = sql
                    CmdCommit.Connection = ConCommit
                    ' k holds the rows marked and chooses between the two messages below.
                    k = CmdCommit.ExecuteNonQuery()
                    Trans.Commit()
                Catch ex As Exception
                    Try
                        If Trans.Connection IsNot Nothing Then
                            Trans.Rollback()
                        End If
                    Catch ex2 As SqlException
                        If Trans.Connection IsNot Nothing Then
                            MsgBox("An exception of type " + ex2.GetType().ToString() + " was encountered while attempting to roll back the transaction.")
                        End If
                    End Try
                    MsgBox("Data Not Deleted " + vbCr + "An exception of type " + ex.GetType().ToString() + " was encountered while Deleting the data.")
                    Exit Sub
                Finally
                    CmdCommit.Dispose()
                    ConCommit.Close()
                    Trans.Dispose()
                End Try

                If k > 0 Then
                    MsgBox("Record Is Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                    Call fillmsf()
                    Call ClrForm()
                    Call codegenerate()
                Else
                    MsgBox("Record Is Not Deleted !!", MsgBoxStyle.OkOnly, MsgTitle)
                End If
            End If
            Exit Sub
        End If
    End Sub
    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        Dim i As Integer = 1
        Dim str As String
        ' An empty department lists all current rows; otherwise the list is filtered by the
        ' looked-up deptid.
        If gridtxtDept.TextBox1.Text.Trim().Length > 0 = False Then
            str = ""
        Else
            str01 = "select mstid from mstgen where mstname='department' and name='" & gridtxtDept.TextBox1.Text.Replace("'", "''") & "'"
            deptid = CmdExeScalar(str01)
            str = "AND (TrnBudget.Dept = " & deptid & ")"
        End If
        ' Same query and column layout as fillmsf, with the optional department filter added.
        str01 = "SELECT MstGen.Name AS Dept, TrnBudget.Type, TrnBudget.Amt, TrnBudget.[Mnth/Yr], TrnBudget.EntNo " & _
                "FROM TrnBudget INNER JOIN MstGen ON TrnBudget.Dept = MstGen.MstID " & _
                "WHERE (TrnBudget.IsEditDel = 'C') AND (MstGen.MstName = 'department') " & str & " ORDER BY TrnBudget.Dept"
        fillreder(str01)
        MSF.Rows = 1
        MSF.Rows = 2
        If dr5.HasRows Then
            While dr5.Read()
                MSF.TextMatrix(MSF.Row, 0) = i.ToString
                If (Convert.ToString(dr5.GetValue(0)) <> " ") And (Not (dr5.IsDBNull(0))) Then MSF.TextMatrix(MSF.Row, 1) = dr5.GetString(0)
                If (Convert.ToString(dr5.GetValue(1)) <> " ") And (Not (dr5.IsDBNull(1))) Then MSF.TextMatrix(MSF.Row, 3) = dr5.GetString(1)
                If (Convert.ToString(dr5.GetValue(2)) <> " ") And (Not (dr5.IsDBNull(2))) Then MSF.TextMatrix(MSF.Row, 5) = dr5.GetValue(2)
                ' Month goes into date01 as MMM/yyyy text before it is put into the grid.
                If (Convert.ToString(dr5.GetValue(3)) <> " ") And (Not (dr5.IsDBNull(3))) Then date01 = VB6.Format(dr5.GetValue(3), "MMM/yyyy") : MSF.TextMatrix(MSF.Row, 7) = date01
                If (Convert.ToString(dr5.GetValue(4)) <> " ") And (Not (dr5.IsDBNull(4))) Then MSF.TextMatrix(MSF.Row, 10) = dr5.GetValue(4)
                MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1
                i = i + 1
            End While
        End If
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub MSF_DblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSF.DblClick
        Call FillTaxtBox()
    End Sub

    Private Sub MSF_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent
        ' Enter on the grid works like a double-click.
        If e.keyAscii = Keys.Enter Then FillTaxtBox()
    End Sub
    Sub FillTaxtBox()
        ' The blank last row has no EntNo, so picking it changes nothing.
        If MSF.TextMatrix(MSF.Row, 10).Trim().Length = 0 Then Exit Sub
        lblmode.Text = "EDIT MODE"
        ' The hidden EntNo becomes the row that update and delete act on.
        OldEntno = MSF.TextMatrix(MSF.Row, 10)
        row = MSF.Row
        ' Empty cells leave the matching field as it was.
        If MSF.TextMatrix(MSF.Row, 1).Trim().Length > 0 Then gridtxtDept.TextBox1.Text = MSF.TextMatrix(MSF.Row, 1).ToString() : gridtxtDept.Focus()
        If MSF.TextMatrix(MSF.Row, 3).Trim().Length > 0 Then CmbType.SelectedItem = MSF.TextMatrix(MSF.Row, 3)
        If MSF.TextMatrix(MSF.Row, 5).Trim().Length > 0 Then txtAmt.Text = MSF.TextMatrix(MSF.Row, 5)
        ' The MMM/yyyy text is handed back to the month picker.
        If MSF.TextMatrix(MSF.Row, 7).Trim().Length > 0 Then MonthYr.Text = MSF.TextMatrix(MSF.Row, 7)
    End Sub
    ''' <summary>
    ''' Puts the form in edit mode and loads the first TrnMINL row with Data 'OPN' and the given
    ''' EntNo. Its ItemNmE goes into the department box, its RecdQty into OldPUQty and its Rate into
    ''' txtAmt.
    ''' </summary>
    Private Sub builddata(ByVal autono As Integer)


        lblmode.Text = "EDIT MODE"
        ' Clears both old quantities before the read.
        OldUQty = 0 : OldPUQty = 0
        sql = "SELECT  TrnMINL.CdItem, MstItm.ItemNo, MstItm.ItemNmE, MstGen.Name, TrnMINL.RecdQty, TrnMINL.Rate, TrnMINL.Amount, TrnMINL.Issueqty, TrnMINL.IssRQty, TrnMINL.EntNo, MstItm.Unit, TrnMINL.UnitQty, TrnMINL.Urate FROM TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem INNER JOIN MstGen ON TrnMINL.CdLocation = MstGen.MstID where MstGen.MstName = 'Location' AND TrnMINL.Data = 'OPN' AND TrnMINL.EntNo = '" & autono.ToString & "' "
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If (dr.Read()) Then
            If (Convert.ToString(dr.GetValue(2)) <> " ") And (Not (dr.IsDBNull(2))) Then gridtxtDept.TextBox1.Text = dr.GetString(2) : gridtxtDept.gridvis()
            If (Convert.ToString(dr.GetValue(4)) <> " ") And (Not (dr.IsDBNull(4))) Then OldPUQty = dr.GetDouble(4)
            If (Convert.ToString(dr.GetValue(5)) <> " ") And (Not (dr.IsDBNull(5))) Then txtAmt.Text = dr.GetDouble(5)
        End If
        cn.Close()

        sql = ""
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If (dr.Read()) Then
            If (Convert.ToString(dr.GetValue(0)) <> " ") And (Not (dr.IsDBNull(0))) Then
            End If
        End If
        cn.Close()

        gridtxtDept.TextBox1.Focus()
        ' Reapplies the edit and delete rights after loading.
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
    End Sub


    Private Sub PanBtn_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub

    ''' <summary>
    ''' Shared handler: Enter in the type, amount or month box moves to the next control.
    ''' </summary>
    Private Sub CmbType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbType.KeyPress, txtAmt.KeyPress, MonthYr.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        ' Returns to insert mode without reading a new number; entno stays as it was.
        Call ClrForm()
    End Sub

    Private Sub txtAmt_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtAmt.Validating
        ' A blank amount only prompts and refocuses; btnsave1_Click still rejects any amount of
        ' zero or less.
        If txtAmt.Text.Trim().Length > 0 = False Then
            MsgBox("Please Enter Amount")
            txtAmt.Focus()
            txtAmt.Select()
        End If
    End Sub
End Class
End Namespace
