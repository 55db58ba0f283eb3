' Sets up the issue-return form and resets it between entries. The Load handler opens the database
' and reads the engineering flag, then fills the next entry code, the default series and the next
' return number. It also sets the lookup queries and locks fields by login type and user rights.
' codegenerate and fillseries read the shared connection, command and reader, closing the
' connection before the next query. clear returns the form to insert mode and builds a fresh entry
' code. SetTextBox1 places the editing box over the current grid cell, and the issue-number
' handler calls it after loading a slip.
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_IssueReturn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form-level state shared with the issue-number Enter handler, which sets g to 1 when the
    ''' search panel is hidden and sets v to the row after the current one.
    ''' </summary>
    Dim g As Integer = 0, v As Integer = 1
    ''' <summary>
    ''' Only shows the search panel; btnsearch1_Click also sets the title, position, date range and
    ''' button states.
    ''' </summary>
    Private Sub btnsearch1_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
        panelsearch.Show()
    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MainMod.frmset(Me)
    End Sub

    Private Sub btnsearchexit_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
        panelmain.Show()
        panelsearch.Visible = False
    End Sub

    ''' <summary>
    ''' condb and ServerDate run first because the queries below use the connection and mktissuedt
    ''' is filled from ServerDateTime. If MstProperty has no matching row, EnggOff keeps whatever
    ''' value it already held.
    ''' </summary>
    Private Sub Issuereturnnote_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        ServerDate()
        sql = "Select ProValN FROM MstProperty WHERE ProForm = 'windows' AND ProNm = 'engineering' and ProDsp='LN'"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            EnggOff = dr.GetDouble(0)
        End If
        cn.Close()
        panelsearch.Visible = False
        CenterForm(Me)
        lblmode.BackColor = lbltitle.BackColor
        codegenerate()
        fillseries()
        chksearchdt.Checked = True
        dtpickerfrom.Enabled = True
        dtpickerto.Enabled = True
        gridtxtreturnseries.TextBox1.Focus()
        txtmsf1.Visible = False
        mktissuedt.Text = ServerDateTime
        ' The query text is built once, so it holds the return date and the box text as they are
        ' at this point. Single quotes in the typed prefix are doubled so they stay inside the
        ' LIKE literal. clear rebuilds this query without the LIKE filter.
        gridtxtissueno.DbQuery = "SELECT Series + '-' + LTRIM(STR(CdIssueNo)) AS CdIssueNo1, CdIssueNo AS Expr1 " _
                                & "FROM dbo.TrnIssue " _
                                & "WHERE IsEditDel = 'C' " _
                                & "AND IssueDt <= '" & VB6.Format(mktissuedt.Text, "dd/mmm/yyyy") & "' " _
                                & "AND SysStatus = 'N' " _
                                & "AND Branchno = '" & branchno & "' " _
                                & "AND Series + '-' + LTRIM(STR(CdIssueNo)) LIKE '" & gridtxtissueno.TextBox1.Text.Replace("'", "''") & "%' " _
                                & " ORDER BY Series, CdIssueNo"
        gridtxtissueno.fieldnm = "CdIssueNo1"
        gridtxtissueno.TabNm = "TrnIssue"

        gridtxtentno.DbQuery = "select EntNo from TrnReturn order by EntNo"
        gridtxtentno.TabNm = "TrnReturn"
        gridtxtentno.fieldnm = "EntNo"

        gridtxtissreturnby.fieldnm = "empnm"
        gridtxtissreturnby.TabNm = "MstEmp"
        gridtxtissreturnby.DbQuery = "select empnm from MstEmp where Status='Y' order by empnm"
        gridtxtissreturnto.fieldnm = "empnm"
        gridtxtissreturnto.TabNm = "MstEmp"
        gridtxtissreturnto.DbQuery = "select empnm from MstEmp where Status='Y' order by empnm"
        gridvisible()

        rbdtnissueno.Checked = True
        rbascending.Checked = True
        txtsrchseries.Enabled = False
        txtsrchretissueno.Enabled = False
        gridsrchdepart.TextBox1.Enabled = False
        gridsrchitemwise.TextBox1.Enabled = False
        txtsrchslipno.Enabled = False

        gridsrchitemwise.fieldnm = "ItemNmE"
        gridsrchitemwise.TabNm = "MstItm"

        gridsrchitemwise.DbQuery = " SELECT DISTINCT dbo.MstItm.ItemNmE FROM dbo.TrnReturnL " & _
                        " INNER JOIN dbo.MstItm ON dbo.TrnReturnL.CdItem = dbo.MstItm.CdItem " & _
                        " INNER JOIN dbo.TrnReturn ON dbo.TrnReturnL.EntNo = dbo.TrnReturn.EntNo " & _
                        " WHERE dbo.MstItm.Data = 'ITM'" & _
                        " AND dbo.TrnReturn.Branch = '" & branchno & "'" & _
                        " AND dbo.TrnReturn.IsEditDel = 'C' " & _
                        " order by dbo.MstItm.ItemNmE"

        gridsrchdepart.fieldnm = "Name"
        gridsrchdepart.TabNm = "Mstgen"
        gridsrchdepart.DbQuery = "select name from Mstgen where Mstname='DEPARTMENT' and name<>'NONE' order by name"

        LBMessage.Text = "Please Enter The Issue Return Series"
        ' Non-admins can never type over the return number. When EnggOff is 1 they also cannot
        ' change the date or enter the number box. They cannot see the entry-number picker either.
        ' Admins get every one of these fields.
        If ADminlog = False Then
            txtissreturn.ReadOnly = True
            If EnggOff = 1 Then
                mktissuedt.ReadOnly = True
                dtpickerissuedt.Enabled = False
                txtissreturn.Enabled = False
            Else
                mktissuedt.ReadOnly = False
                dtpickerissuedt.Enabled = True
                txtissreturn.Enabled = True
            End If
            gridtxtentno.Visible = False
        Else
            txtissreturn.ReadOnly = False
            mktissuedt.ReadOnly = False
            dtpickerissuedt.Enabled = True
            txtissreturn.Enabled = True
            gridtxtentno.Visible = True
        End If

        ' Runs last, so the rights it reads decide the final state of the save, delete and print
        ' buttons after Load.
        UserRights()
    End Sub

    Sub UserRights()
        ' Get_Right fills URights for this menu item and branch. The label then lists one letter
        ' per granted right, so Add, Edit and Print give "AEP".
        Get_Right(UserCode, My.Forms.MDIParent1.IssueReturnToolStripMenuItem1.Tag, branch, 1, URights)
        Dim a As String = ""
        If URights.Add = 1 Then a = a + "A"
        If URights.Edit = 1 Then a = a + "E"
        If URights.Del = 1 Then a = a + "D"
        If URights.Fshow = 1 Then a = a + "F"
        If URights.VEIW = 1 Then a = a + "V"
        If URights.Printing = 1 Then a = a + "P"
        LblRight.Text = a


        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        ' Save stays enabled when either Add or Edit is granted, and is disabled only when both
        ' are 0.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' A width of 0 hides a column while keeping its cells, so columns such as AutoNo, CdItem, cost
    ''' head, rate, MIN and PO entry still hold values that users do not see.
    ''' </summary>
    Sub gridvisible()
        MSF1.ColWidth(1) = 0
        MSF1.ColWidth(3) = 0
        MSF1.ColWidth(5) = 0
        MSF1.ColWidth(7) = 0
        MSF1.ColWidth(8) = 0

        MSF1.ColWidth(13) = 0
        MSF1.ColWidth(14) = 0
        MSF1.ColWidth(15) = 0
        MSF1.ColWidth(16) = 0
        MSF1.ColWidth(17) = 0
        MSF1.ColWidth(18) = 0
        MSF1.ColWidth(19) = 0
        MSF1.ColWidth(20) = 0
        MSF1.ColWidth(21) = 0
        MSF1.ColWidth(22) = 0
        MSF1.ColWidth(23) = 0
        MSF1.ColWidth(24) = 0
        MSF1.ColWidth(25) = 0
        MSF1.ColWidth(26) = 0
        MSF1.ColWidth(27) = 0
        MSF1.ColWidth(28) = 0

    End Sub
    ''' <summary>
    ''' The entry code encodes the branch in its millions, so EntNo / 1000000 = branch picks this
    ''' branch's codes. For branch 3 with no rows the code is "3000001". With a top code of 3000125
    ''' it becomes 3000126. Read Uncommitted lets the query also see rows other sessions have not
    ''' yet committed.
    ''' </summary>
    Sub codegenerate()
        Try

            cmd = New SqlClient.SqlCommand("Set Transaction Isolation Level Read Uncommitted select top 1 EntNo from TrnReturn where EntNo/1000000=@Branch order by EntNo desc ", cn)
            cmd.Parameters.AddWithValue("@Branch", Convert.ToString(branch))
            ' Open is not preceded by Close here, so an already open connection makes it throw.
            ' The Catch then clears txtcode and shows the message.
            cn.Open()
            Dim a As String = Convert.ToString(cmd.ExecuteScalar)
            If a = "" Then
                txtcode.Text = branch & "000001"
            Else
                ' Convert.ToInt32 throws for values above 2147483647, and that exception also
                ' lands in the Catch.
                txtcode.Text = Convert.ToInt32(a) + 1
            End If
            cn.Close()
        Catch ex As Exception
            txtcode.Text = ""
            MessageBox.Show(ex.Message)
        End Try
        cn.Close()
    End Sub

    ''' <summary>
    ''' The default return series comes from MstProperty. If no row matches, the series box keeps
    ''' its current text. The next return number is then worked out the same way as in the series
    ''' Enter handler.
    ''' </summary>
    Sub fillseries()
        Dim ret As Integer = 0
        cmd = New SqlClient.SqlCommand("select Provalt from MstProperty where Proform='SERIES' AND ProNm='IssueRet_SERIES'", cn)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If Not Convert.ToString(dr.GetValue(0)) = " " And dr.IsDBNull(0) = False Then
                gridtxtreturnseries.TextBox1.Text = dr.GetString(0)
                gridtxtreturnseries.gridvis()
            Else
                gridtxtreturnseries.TextBox1.Text = ""
                gridtxtreturnseries.gridvis()
            End If
        End If
        cn.Close()
        cmd = New SqlClient.SqlCommand("select max(RetNo) from TrnReturn where Series=@Series and TrnReturn.IsEditDel='C' AND TrnReturn.Branch=@Branch", cn)
        cmd.Parameters.AddWithValue("@Series", gridtxtreturnseries.TextBox1.Text)
        ' If(branchno, "") passes an empty string instead of Nothing when branchno is not set.
        cmd.Parameters.AddWithValue("@Branch", If(branchno, ""))
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If Not Convert.ToString(dr.GetValue(0)) = " " And dr.IsDBNull(0) = False Then
                ret = dr.GetInt64(0)
                ret += 1
                txtissreturn.Text = ret
            Else
                txtissreturn.Text = 1
            End If
        End If
        cn.Close()
    End Sub
    ''' <summary>
    ''' MSFlexGrid reports cell positions in twips, and dividing by 15 turns them into pixels at 96
    ''' DPI. For example, a CellLeft of 1500 gives 100 pixels to the right of the grid's left edge.
    ''' </summary>
    Private Sub SetTextBox1()
        txtmsf1.Left = Me.MSF1.Left + (Me.MSF1.CellLeft / 15)
        txtmsf1.Top = Me.MSF1.Top + (Me.MSF1.CellTop / 15)
        txtmsf1.Height = (Me.MSF1.CellHeight / 15)
        txtmsf1.Width = (Me.MSF1.CellWidth / 15)
        txtmsf1.Visible = True
        txtmsf1.Text = Me.MSF1.Text
        ' The queued Home then Shift+End keys reach the box after Focus, selecting its whole text
        ' so the first keystroke replaces it.
        SendKeys.Send("{Home}+{End}")
        txtmsf1.Focus()
    End Sub
    ''' <summary>
    ''' Returns the form to insert mode, shrinks the grid to the header plus one blank row, and
    ''' calls codegenerate again for a fresh entry code.
    ''' </summary>
    Sub clear()
        txtmsf1.Visible = False
        txtmsf1.Text = ""
        txtslipno.Text = ""
        gridtxtissueno.TextBox1.Text = ""
        gridtxtissueno.gridvis()
        mktissuedt.Text = ServerDateTime
        MSF1.Rows = 1
        MSF1.Rows = 2


        gridtxtissreturnby.TextBox1.Text = ""
        gridtxtissreturnby.gridvis()
        gridtxtissreturnto.TextBox1.Text = ""
        gridtxtissreturnto.gridvis()
        txtremarks.Text = ""
        txtmsf1.Text = ""
        txtmsf1.Visible = False
        LBLEFTheadname.Text = ""
        lblmode.Text = "INSERT MODE"
        btnsave1.Enabled = True
        codegenerate()
        gridtxtreturnseries.TextBox1.Enabled = True
        txtissreturn.Enabled = True
        gridtxtreturnseries.TextBox1.Focus()

        gridtxtissueno.fieldnm = "CdIssueNo1"
        gridtxtissueno.TabNm = "TrnIssue"
        gridtxtissueno.DbQuery = "SELECT Series + '-' + LTRIM(STR(CdIssueNo)) AS CdIssueNo1, CdIssueNo AS Expr1 " _
                                 & "FROM dbo.TrnIssue " _
                                 & "WHERE IsEditDel = 'C' " _
                                 & "AND IssueDt <= '" & VB6.Format(mktissuedt.Text, "dd/mmm/yyyy") & "' " _
                                 & "AND SysStatus = 'N' " _
                                 & "AND Branchno = '" & branchno & "' " _
                                 & "ORDER BY Series, CdIssueNo"
    End Sub

    Private Sub panelmain_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panelmain.Paint
        GropboxRePaint(panelmain)
    End Sub

    Private Sub Panel8_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub

    ''' <summary>
    ''' While the search panel is open, save depends only on the Edit right and delete only on the
    ''' Del right.
    ''' </summary>
    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        panelsearch.Show()
        lbltitle.Text = "ISSUE RETURN SEARCH FORM"
        panelsearch.Top = 0
        panelsearch.Left = 0
        SetFromToDate()
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
    End Sub

    Private Sub panelsearch_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panelsearch.Paint
        GropboxRePaint(panelsearch)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel6_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub

    ''' <summary>
    ''' Hides the search panel and restores the title, but unlike btnsearchexit_ClickEvent it does
    ''' not call panelmain.Show.
    ''' </summary>
    Private Sub btnclose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose1.Click
        panelsearch.Visible = False
        lbltitle.Text = "ISSUE RETURN FORM"
    End Sub
End Class
End Namespace
