' Builds an equipment in-process material report, either for one equipment document or for all of
' them. It fills the TempDB table Rpt_InProcess_EQP with requirement, issue, return, inward,
' packing and scrap rows, derives in-process and pending quantities, and prints the result as
' HTML, text or Excel. Load sets up the two lookup boxes, the date range, the saved report type
' and the user's rights. btnprint1_Click reads the company heading, calls fillitemlist1, and then
' reopens the SELECT that fillitemlist1 leaves in the shared sql variable. hfqry and hfArgs carry
' an optional Series/DocNo filter whose ? values ExecuteWithArgs binds by position for each
' statement.
Namespace Inventory
Public Class Frm_InProcessEquipment

    ''' <summary>
    ''' t1, t3, t4 and t5 hold the heading texts given to the report exporters: company name, print
    ''' time, selected equipment and report title.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    ''' <summary>
    ''' cmd and dr are shared by every lookup in the form; each lookup closes and reopens cn before
    ''' it creates its own command.
    ''' </summary>
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' hfqry is an extra AND filter on TrnEQP.Series and TrnEQP.DocNo that is appended to the
    ''' report statements, and hfArgs holds its values in the order of its ? markers. When both are
    ''' empty, no document filter applies; btnprint1_Click clears both before each run.
    ''' </summary>
    Dim hfqry As String
    Dim hfArgs() As String = New String() {}
    'FOR INI FILE
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    ''' <summary>
    ''' Report output in btnprint1_Click runs only while f is 0.
    ''' </summary>
    Dim f As Integer = 0
    ''' <summary>
    ''' Get_Right fills URights with the user's permission flags during Load; the print button reads
    ''' its Printing flag again on each click.
    ''' </summary>
    Dim URights As URR
    Private Sub Frm_InProcessEquipment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        CenterForm(Me)
        ServerDate()
        gridtxtmacnm.Enabled = False
        ' The lookup lists equipment documents of this branch that have IsEditDel 'C' and whose
        ' item is marked EQP. Its first column builds the document number the same way as the
        ' other queries, Series + '-' + LTRIM(STR(DocNo)), so Series 'EQ' with DocNo 5 shows as
        ' 'EQ-5'.
        gridtxtmacnm.DbQuery = "SELECT TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) AS EQPNo, TrnEQP.EQPNo AS EqpCode, MstItm.ItemNmE as EqpName  FROM TrnEQP INNER JOIN " & _
                               " MstItm ON TrnEQP.EQPNm = MstItm.CdItem  WHERE TrnEQP.BranchNo='" & branchno.ToString & "' and (TrnEQP.Series IS NOT NULL) AND (TrnEQP.DocNo IS NOT NULL) AND TRNEQP.ISEDITDEL='C' AND (MstItm.Data = 'EQP') " & _
                               " ORDER BY TrnEQP.Series, TrnEQP.DocNo"
        gridtxtmacnm.fieldnm = "Series+ '-' + LTRIM(STR( DocNo ))"
        gridtxtmacnm.TabNm = "TrnEQP"
        gridtxtmacnm.CheckValue = True

        GridtxtEqpName.DbQuery = "SELECT DISTINCT MstItm.ItemNmE FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.Branchno = '" & branchno.ToString & "' AND TrnEQP.IsEditDel = 'C'"
        GridtxtEqpName.fieldnm = "ItemNmE"
        GridtxtEqpName.TabNm = "TrnEQP"
        GridtxtEqpName.TextBox1.Focus()
        ' Checking the equipment-code option raises rbEqpcode_CheckedChanged, which enables the
        ' lookup that was disabled above, provided the option was not already checked.
        rbEqpcode.Checked = True
        ' When the current time lies inside the global fromdate to todate period, the range ends
        ' at the server date; otherwise the whole period is shown.
        If Now >= fromdate And Now <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If
        'fetch last selected rpt type from ini file
        sValue = INIRead(sPath, "IPEERpt_RPT_Type", "IPEERpt RPT Type", "")
        ' A missing INI entry reads as empty and falls back to WIN, one of the three types
        ' btnprint1_Click handles (WIN, DOS, EXCEL). Setting ComboBox1.Text here raises
        ' ComboBox1_TextChanged whenever the text changes, which writes the value back to the INI
        ' file.
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If

        ' Get_Right fills URights for this user, this report's menu tag and the branch.
        Get_Right(UserCode, MDIParent1.InProcessEquipmentReportToolStripMenuItem.Tag, branch, 1, URights)

        ' A letter is appended for each right equal to 1, always in the order A, E, D, F, V, P, so
        ' a user who has only View and Printing sees "VP".
        Dim UcodeRights As String = ""
        If (URights.Add = 1) Then UcodeRights = UcodeRights & "A"
        If (URights.Edit = 1) Then UcodeRights = UcodeRights & "E"
        If (URights.Del = 1) Then UcodeRights = UcodeRights & "D"
        If (URights.Fshow = 1) Then UcodeRights = UcodeRights & "F"
        If (URights.VEIW = 1) Then UcodeRights = UcodeRights & "V"
        If (URights.Printing = 1) Then UcodeRights = UcodeRights & "P"
        LblRight.Text = UcodeRights

        ' Printing is possible only when the Printing right is nonzero.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If (URights.Edit = 0 And URights.Add = 0) Then
        Else

        End If

        ' The amount option stays hidden until the summary option is chosen (see
        ' rballeqpsummary_CheckedChanged).
        ChkAmt.Visible = False
        Panel4.Enabled = False

    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' frmset runs after InitializeComponent, so the controls on the form it receives already
        ' exist.
        frmset(Me)

    End Sub

    Private Sub Frm_InProcessEquipment_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    ''' <summary>
    ''' Saves the report type on every text change so the next Load restores it; an empty box is
    ''' stored as WIN, matching the fallback in Load.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        'save last selected print report type in ini file
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "IPEERpt_RPT_Type", "IPEERpt RPT Type", "WIN")
        Else
            INIWrite(sPath, "IPEERpt_RPT_Type", "IPEERpt RPT Type", ComboBox1.Text)
        End If
    End Sub

    Private Function GetMachineName(ByVal macnm As String) As String
        sql = "Select EntNo FROM TrnEQP WHERE (Branchno = '" & branchno.ToString & "') AND (Series + '-' + LTRIM(STR(DocNo)) = @MacNo)"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@MacNo", gridtxtmacnm.TextBox1.Text)
        dr = cmd.ExecuteReader
        If dr.Read Then
            macnm = dr.GetValue(0)
        Else
        End If
        sql = "SELECT MstItm.ItemNmE FROM TrnEQP INNER JOIN" & _
             " MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.EntNo = @EntNo"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", macnm.ToString)
        dr = cmd.ExecuteReader
        If dr.Read Then
            GetMachineName = dr.GetString(0)
        Else
            ' With no name found, the numeric 0 is converted to the string "0" because the
            ' function returns a String.
            GetMachineName = 0
        End If
        cn.Close()
    End Function

    ''' <summary>
    ''' Resolves the lookup box text to an EntNo the same way GetMachineName does, then reads the
    ''' document number back from that EntNo. For example, text 'EQ-5' matching EntNo 31 returns
    ''' 'EQ-5', rebuilt from the stored Series and DocNo. If macnm is empty after the first step,
    ''' the function returns an empty string without a second query.
    ''' </summary>
    Private Function GetMacno(ByVal macnm As String) As String
        sql = "Select EntNo FROM TrnEQP WHERE (Branchno = '" & branchno.ToString & "') AND (Series + '-' + LTRIM(STR(DocNo)) = @MacNo)"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@MacNo", gridtxtmacnm.TextBox1.Text)
        dr = cmd.ExecuteReader
        If dr.Read Then
            macnm = dr.GetValue(0)
        Else
        End If
        If macnm <> "" Then

            sql = "SELECT Series+'-'+ltrim(str(DocNo)) as Macno FROM TrnEQP WHERE EntNo = @EntNo"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@EntNo", macnm.ToString)
            dr = cmd.ExecuteReader
            If dr.Read Then
                GetMacno = dr.GetString(0)
            Else
                GetMacno = ""
            End If
            cn.Close()


        Else
            GetMacno = ""
        End If
    End Function


    ''' <summary>
    ''' Lists under the name box every document of this branch with IsEditDel 'C' whose item name
    ''' equals the typed text. The label is rebuilt from empty on each key press, and GetString(1)
    ''' and GetString(2) read EQPNo and Series as text.
    ''' </summary>
    Private Sub GridtxtEqpName_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
    GridtxtEqpName.TKeyPress
        sql = "SELECT TrnEQP.Qty, TrnEQP.EQPNo, TrnEQP.Series,TrnEQP.DocNo,MstItm.ItemNmE FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE MstItm.ItemNmE = @ItemNmE AND TrnEQP.Branchno = @Branchno AND TrnEQP.IsEditDel = 'C'"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNmE", GridtxtEqpName.TextBox1.Text)
        cmd.Parameters.AddWithValue("@Branchno", branchno.ToString)
        dr = cmd.ExecuteReader
        Dim i As Integer
        lbleqpcd.Text = ""
        While dr.Read
            ' DocNo is read as a 64-bit integer. Each key press lists every document with that
            ' name in the label.
            lbleqpcd.Text = lbleqpcd.Text & dr.GetString(2) & "-" & dr.GetInt64(3).ToString & "   " & dr.GetString(1) & "     "
            i += 1
        End While
        cn.Close()
    End Sub

    Private Sub gridtxtmacnm_DGVKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridtxtmacnm.DGVKeyUp
        ' The RowCount test skips an empty grid. The cells are read by the column aliases of the
        ' lookup's DbQuery, and NullStr is applied to each cell before the values are joined with
        ' spaces.
        If Me.gridtxtmacnm.DataGridView1.RowCount > 0 Then

            Me.lbleqpnm.Text = NullStr(Me.gridtxtmacnm.DataGridView1.Item("EqpNo", _
                                       Me.gridtxtmacnm.DataGridView1.CurrentRow.Index).Value) & " " & NullStr(Me.gridtxtmacnm.DataGridView1.Item("EqpCode", _
                                       Me.gridtxtmacnm.DataGridView1.CurrentRow.Index).Value) & " " & NullStr(Me.gridtxtmacnm.DataGridView1.Item("EqpName", _
                                       Me.gridtxtmacnm.DataGridView1.CurrentRow.Index).Value)

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the report table for document McNo, or for every document, and leaves the final
    ''' report SELECT in sql for the caller. Frm selects the mode: the scrap-return form always
    ''' takes the single-document detail layout, while this form follows its option buttons. The
    ''' steps run in a fixed order: requirement, issue and return rows; inward quantities;
    ''' per-document inward rows; packing rows; pruning; scrap rows; zero-filling; derived
    ''' quantities.
    ''' </summary>
    Public Sub fillitemlist1(ByVal McNo, ByVal Frm)
        ' Documents are stored from index 1, and the array grows as needed; index 0 is not used.
        Dim SODetail1(100) As String
        Dim rpname As String
        Dim i As Integer, k As Integer
        ' The table is shared by every run, so it is emptied before any rows are added.
        sql = "Delete from TempDB.dbo.Rpt_InProcess_EQP"
        cn1.Execute(sql)

        ' A call from the scrap-return form clears both summary options and forces detail mode,
        ' which also sends an empty McNo to the last branch below.
        If Frm = "Frm_ScrapMaterialReturn" Then
            rballeqpsumitemgroup.Checked = False
            rballeqpsummary.Checked = False
            rbEqpcode.Checked = True
        End If

        Dim RMIQty(50) As Double
        i = 1
        rpname = ""
        ' There are three ways to choose the documents. A scrap-return call with a number looks up
        ' its EntNo; an empty number from another form, or either summary option, takes every
        ' TrnEQP row with no branch filter; anything else looks up the EntNo of McNo within this
        ' branch. When no row matches, rpname stays empty and the EntNo query that follows
        ' compares against an empty EntNo.
        If Frm = "Frm_ScrapMaterialReturn" And McNo <> "" Then

            sql = "Select EntNo FROM TrnEQP WHERE (Branchno = '" & branchno.ToString & "') AND (Series + '-' + LTRIM(STR(DocNo)) = @McNo)"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@McNo", McNo)
            dr = cmd.ExecuteReader
            If dr.Read Then
                rpname = dr.GetValue(0)
            Else

            End If
            sql = "SELECT TrnEQP.Qty, TrnEQP.EQPNo, TrnEQP.Series,TrnEQP.DocNo FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.EntNo = @EntNo"
        ElseIf (Frm <> "Frm_ScrapMaterialReturn" And McNo = "") Or rballeqpsummary.Checked = True Or rballeqpsumitemgroup.Checked = True Then
            sql = "SELECT TrnEQP.Qty, TrnEQP.EQPNo, TrnEQP.Series,TrnEQP.DocNo FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem "
        Else

            sql = "Select EntNo FROM TrnEQP WHERE (Branchno = '" & branchno.ToString & "') AND (Series + '-' + LTRIM(STR(DocNo)) = @McNo)"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@McNo", McNo)
            dr = cmd.ExecuteReader
            If dr.Read Then
                rpname = dr.GetValue(0)
            Else

            End If
            sql = "SELECT TrnEQP.Qty, TrnEQP.EQPNo, TrnEQP.Series,TrnEQP.DocNo FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.EntNo = @EntNo"

        End If
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        ' Only the single-document queries contain @EntNo, so the parameter is added only for
        ' them.
        If sql.Contains("@EntNo") Then
            cmd.Parameters.AddWithValue("@EntNo", rpname)
        End If
        dr = cmd.ExecuteReader
        While dr.Read
            ' When the next index passes the end, the array doubles: with slots 0 to 100, reaching
            ' i = 101 resizes it to 0 to 202.
            If i > SODetail1.Length - 1 Then ReDim Preserve SODetail1(i * 2)
            ' Each entry is rebuilt as 'Series-DocNo', the same form that TrnFGIInward.EQPNo is
            ' compared with in the inward step.
            SODetail1(i) = dr.GetString(2) & "-" & dr.GetInt64(3).ToString
            i = i + 1
        End While
        cn.Close()

        '--for Item Code & related RMI 
        ReDim Preserve RMIQty(i)
        ' After the loop, i is the document count plus one, so the array is cut to indices 0 to i.
        ' With 3 documents, i is 4, entries 1 to 3 hold numbers, and index 4 stays Nothing until
        ' the next loop sets it to an empty string.
        ReDim Preserve SODetail1(i)
        For k = 1 To i
            If SODetail1(k) = vbNullString Then
                SODetail1(k) = ""

            End If
        Next k
        Dim a() As String
        ' Each pass overwrites hfqry and hfArgs, so after the loop the filter holds the Series and
        ' DocNo of the last listed document; 'EQ-5' gives hfArgs {"EQ", "5"}. An empty McNo clears
        ' the filter. When the loop does not run, or the mode test fails, hfqry keeps the empty
        ' value set by btnprint1_Click.
        For k = 1 To i - 1
            If (Frm = "Frm_InProcessEquipment" And rbEqpcode.Checked = True) Or Frm = "Frm_ScrapMaterialReturn" Then
                If McNo <> "" Then
                    a = SODetail1(k).Split("-"c)
                    ' The ? markers are positional, and ExecuteWithArgs binds hfArgs to them in
                    ' order.
                    hfqry = " AND TrnEQP.Series = ? AND TrnEQP.DocNo = ?"
                    hfArgs = New String() {a(0).ToString, a(1).ToString}
                Else
                    hfqry = ""
                    hfArgs = New String() {}
                End If
            End If
        Next k

        ' Requirement rows expand each packing line marked YESORNO 'NO' through MstFGIL into its
        ' raw items, with ReqQty = MstFGIL.Qty × TrnEQPL.UQty; for example, 2.5 per unit × 4 units
        ' gives 10. Every statement that appends hfqry already has a WHERE clause and joins
        ' TrnEQP, so the added AND narrows it to the equipment document.
        sql = "Insert Into TempDB.dbo.Rpt_InProcess_EQP(EntNo,EQPNM,PartNo,ItemNmE,Uqty,RMINo,RMI,Unit,ReqQty,Data,Remarks,Type)" & _
              "SELECT TrnEQPL.EntNo, MstItm_1.ItemNmE AS EQPNM, TrnEQPL.PartNo, MstItm_2.ItemNmE, TrnEQPL.UQty AS Qty, MstItm_3.ItemNo AS RMINo, " & _
              "MstItm_3.ItemNmE AS RMIName, MstGen.Name AS UNIT, MstFGIL.Qty * TrnEQPL.UQty AS RMIQTY, 'RMI' AS Data, TrnEQP.Remarks,'RMI' as Type" & _
              " FROM MstItm MstItm_3 INNER JOIN MstFGIL ON MstItm_3.CdItem = MstFGIL.CdItem INNER JOIN" & _
              " MstItm MstItm_4 INNER JOIN TrnEQPL ON MstItm_4.CdItem = TrnEQPL.ItemCode INNER JOIN" & _
              " TrnEQP ON TrnEQPL.EntNo = TrnEQP.EntNo INNER JOIN" & _
              " MstItm MstItm_1 ON TrnEQP.EQPNm = MstItm_1.CdItem INNER JOIN" & _
              " MstItm MstItm_2 ON TrnEQPL.PartNo = MstItm_2.ItemNo ON MstFGIL.FGICode = TrnEQPL.ItemCode INNER JOIN" & _
              " MstGen ON MstItm_3.PurchaseUnit = MstGen.MstID WHERE TrnEQPL.Data = 'PAK'  AND TrnEQPL.YESORNO = 'NO'" & _
              " AND MstGen.MstName = 'UNIT'" & hfqry & _
              " ORDER BY TrnEQPL.AutoNo"
        ExecuteWithArgs(sql, hfArgs)

        '--ISSUE to QTY,AMT
        sql = "Insert Into TempDB.dbo.Rpt_InProcess_EQP(EntNo,EQPNM,RMINo,RMI,Unit,IssQty,IssAmt,Data,Remarks,Type)" & _
              "SELECT TrnEQP.EntNo, MstItm_1.ItemNmE AS EQPNM, MstItm.ItemNo AS RMINo, MstItm.ItemNmE AS RMIName, MstGen.Name AS UNIT, " & _
               " SUM(TrnSubIssueL.Issue) AS IssQty, SUM(TrnSubIssueL.Issue * TrnSubIssueL.Rate) AS Amt, 'ISS' AS Data, TrnEQP.Remarks, 'RMI' AS Type " & _
               " FROM TrnIssueL INNER JOIN TrnIssue ON TrnIssueL.EntNo = TrnIssue.EntNo INNER JOIN" & _
               " MstItm ON TrnIssueL.CdItem = MstItm.CdItem INNER JOIN" & _
               " TrnEQP ON TrnIssue.MachineId = TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) INNER JOIN" & _
               " MstItm MstItm_1 ON TrnEQP.EQPNm = MstItm_1.CdItem INNER JOIN" & _
               " MstGen ON MstItm.PurchaseUnit = MstGen.MstID INNER JOIN" & _
               " TrnSubIssueL ON TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnIssueL.CdItem = TrnSubIssueL.CdItem" & _
               " WHERE MstGen.MstName = 'UNIT' AND (TrnIssue.IsEditDel = 'C' Or TrnIssue.IsEditDel = 'P') AND TrnIssue.Branchno = '" & branchno.ToString & "'"
        ' Issue rows hold quantities and amounts (Issue × Rate) of issues in this branch with
        ' IsEditDel 'C' or 'P', linked to equipment through TrnIssue.MachineId matching the
        ' document number. hfqry has to go before GROUP BY. Grouping includes TrnIssueL.AutoNo, so
        ' each issue line stays a separate row until the report SELECT sums them.
        sql = sql & hfqry & " GROUP BY TrnEQP.EntNo, MstItm_1.ItemNmE, MstItm.ItemNo, MstItm.ItemNmE, MstGen.Name, TrnEQP.Remarks, TrnIssueL.AutoNo" & _
              " ORDER BY TrnIssueL.AutoNo"
        ExecuteWithArgs(sql, hfArgs)

        '--Issue Return QTY,AMT
        sql = "Insert Into TempDB.dbo.Rpt_InProcess_EQP(EntNo,EQPNM,RMINo,RMI,Unit,IssRetQty,IssRetAmt,Data,Remarks,Type)" & _
              " SELECT TrnEQP.EntNo, MstItm_1.ItemNmE AS EQPNM, MstItm_2.ItemNo AS RmiNo, MstItm_2.ItemNmE AS RMIName, MstGen.Name AS unit, " & _
              " SUM(TrnReturnL.RetQty) AS RetQty, SUM(TrnReturnL.RetQty * TrnReturnL.Rate) AS RetAmt, 'RET' AS Data, TrnEQP.Remarks, 'RMI' AS Type" & _
              " FROM TrnIssue INNER JOIN TrnEQP ON TrnIssue.MachineId = TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) INNER JOIN" & _
              " MstItm MstItm_1 ON TrnEQP.EQPNm = MstItm_1.CdItem INNER JOIN" & _
              " TrnReturn ON TrnIssue.EntNo = TrnReturn.IssNo INNER JOIN" & _
              " TrnReturnL ON TrnReturn.EntNo = TrnReturnL.EntNo INNER JOIN" & _
              " MstItm MstItm_2 ON TrnReturnL.CdItem = MstItm_2.CdItem INNER JOIN" & _
              " MstGen ON MstItm_2.PurchaseUnit = MstGen.MstID" & _
              " Where MstGen.MstName = 'UNIT' AND TrnReturn.IsEditDel = 'C' AND TrnReturn.Branch = '" & branchno.ToString & "'"
        ' Return rows hold RetQty and RetQty × Rate for returns in this branch with IsEditDel 'C',
        ' reached through the MachineId of the issue being returned; as with issues, hfqry must
        ' precede GROUP BY.
        sql = sql & hfqry & " GROUP BY TrnEQP.EntNo, MstItm_1.ItemNmE, MstItm_2.ItemNo, MstItm_2.ItemNmE, MstGen.Name, TrnEQP.Remarks, TrnReturnL.AutoNo ORDER BY TrnReturnL.AutoNo"
        ExecuteWithArgs(sql, hfArgs)

        ''--Update Inward Qty 
        sql = "Update TEMPDB.DBO.RPT_INPROCESS_EQP Set InwQty=0 Where InwQty is Null"
        ' InwQty is zeroed first because adding to NULL in the next statement would leave it NULL.
        cn1.Execute(sql)

        ' For each ISS row, adds the machine issues (ISSUETYP 'MACH', IsEditDel 'C') of the items
        ' listed in MstEQPL for the row's equipment item whose PartNo equals the row's RMINo.
        ' EntNo and PartNo are both fixed by the outer row, so the subquery yields at most one
        ' sum, and rows of other kinds get IsNull(...,0) and stay unchanged.
        sql = "Update TEMPDB.DBO.RPT_INPROCESS_EQP Set InwQty =InwQty+IsNull( (SELECT Sum(TrnSubIssuel.Issue) " & _
              " FROM TRNSUBISSUEL,MstEqpl,TrnEQP,TrnIssue WHERE TrnSubIssuel.ENTNO IN (SELECT ENTNO FROM TRNISSUE WHERE ISSUETYP='MACH' AND IsEditDel='C')" & _
              " AND TrnSubIssuel.CDITEM=MstEQPL.ITEMCODE " & _
              " AND MstEqpl. CDITEM=TrnEQP.EQPNM AND TrnEqp.Entno= TEMPDB.DBO.RPT_INPROCESS_EQP.Entno" & _
              " And TEMPDB.DBO.RPT_INPROCESS_EQP.RMINO=MstEQPL.PartNo AND TEMPDB.DBO.RPT_INPROCESS_EQP.Data='ISS' AND TrnIssue.Entno=TrnSubIssuel.Entno" & _
              " and LTRIM(RTRIM(TrnEQP.Series)) + '-' + LTRIM(RTRIM(TrnEQP.DocNo))=TrnIssue.MachineId group by TrnEqp.Entno,MstEQPL.PartNo) ,0)"
        cn1.Execute(sql)

        '-update inprocess qty pending qty 
        sql = "Update TempDB.dbo.Rpt_InProcess_EQP set ReqQty=0 where ReqQty is null "
        ' Zeroing ReqQty here lets the pruning step find items that have issue or return rows but
        ' no requirement, because their sum becomes 0 instead of NULL.
        cn1.Execute(sql)
        ' The loop runs once per collected document: Length - 2 skips the unused index 0 and the
        ' empty slot at the end (3 documents give Length 5, so the loop runs 1 to 3). Inward rows
        ' put the finished-item inward quantity in Uqty and its raw-item equivalent, MstFGIL.Qty ×
        ' InwQty, in InwQty. ReqQty stays NULL until the later zero-fill.
        For i = 1 To SODetail1.Length - 2
            sql = "Insert Into TempDB.dbo.Rpt_InProcess_EQP(EntNo,EQPNM,PartNo,ItemNmE,Uqty,RMINo,RMI,Unit,InwQty,Data,Remarks,Type)" & _
                  "SELECT TrnEQP.EntNo, MstItm.ItemNmE AS EQPNM, MstItm_1.ItemNo, MstItm_1.ItemNmE, TrnFGIInwardL.InwQty, MstItm_2.ItemNo AS RMINO, MstItm_2.ItemNmE AS RMIName, MstGen.Name AS UNIT, " & _
                  "MstFGIL.Qty * TrnFGIInwardL.InwQty AS INWQTY, 'INW' AS Data, TrnEQP.Remarks, 'RMI' AS Type" & _
                  " FROM TrnFGIInward INNER JOIN TrnFGIInwardL ON TrnFGIInward.Entno = TrnFGIInwardL.EntNo INNER JOIN" & _
                  " TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem ON" & _
                  " TrnFGIInward.EQPNo = TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) INNER JOIN" & _
                  " MstItm MstItm_1 ON TrnFGIInwardL.CdItem = MstItm_1.CdItem INNER JOIN" & _
                  " MstFGIL ON TrnFGIInwardL.CdItem = MstFGIL.FGICode INNER JOIN" & _
                  " MstItm MstItm_2 ON MstFGIL.CdItem = MstItm_2.CdItem INNER JOIN" & _
                  " MstGen ON MstItm_2.PurchaseUnit = MstGen.MstID" & _
                  " WHERE TrnFGIInward.IsEditDel = 'C' and TrnFGIInward.EQPNo=?" & _
                  " AND MstGen.MstName = 'UNIT'" & hfqry & _
                  " ORDER BY TrnFGIInwardL.AutoNo"
            ' The document's ? comes first in the text, so its value goes to index 0 and hfArgs is
            ' copied after it; with a two-value filter the array has 3 entries.
            Dim inwArgs(hfArgs.Length) As String
            inwArgs(0) = SODetail1(i)
            Array.Copy(hfArgs, 0, inwArgs, 1, hfArgs.Length)
            ExecuteWithArgs(sql, inwArgs)
        Next i
        '--PAK
        sql = "Insert Into TempDB.dbo.Rpt_InProcess_EQP(EntNo,EQPNM,PartNo,ItemNmE,Uqty,RMINo,RMI,Unit,ReqQty,Data,Remarks,Type)" & _
              "SELECT TrnEQPL.EntNo, MstItm_1.ItemNmE AS EQPNM, TrnEQPL.PartNo, MstItm.ItemNmE, TrnEQPL.UQty, MstItm.ItemNo AS RMINo, " & _
              "MstItm.ItemNmE AS RMI, MstGen.Name AS UNIT, TrnEQPL.UQty AS RMIQTY, 'PAK' AS data, TrnEQP.Remarks, 'RMI' AS Type" & _
              " FROM TrnEQPL INNER JOIN MstItm ON TrnEQPL.ItemCode = MstItm.CdItem INNER JOIN" & _
              " TrnEQP ON TrnEQPL.EntNo = TrnEQP.EntNo INNER JOIN" & _
              " MstItm MstItm_1 ON TrnEQP.EQPNm = MstItm_1.CdItem INNER JOIN" & _
              " MstGen ON MstItm.PurchaseUnit = MstGen.MstID WHERE TrnEQPL.Data = 'PAK'  AND TrnEQPL.YESORNO = 'YES' AND MstGen.MstName = 'UNIT' " & hfqry & " ORDER BY TrnEQPL.AutoNo"
        ' Packing lines marked YESORNO 'YES' are their own requirement: the line item becomes the
        ' RMI row, with ReqQty = UQty.
        ExecuteWithArgs(sql, hfArgs)

        'Delete RMI used in Others 
        sql = "delete from  TempDB.dbo.Rpt_InProcess_EQP where rmino in ( Select RMINo FROM TempDB.dbo.Rpt_InProcess_EQP" & _
              " group by RMINo having sum(reqqty)=0) "
        ' Removes every row of an RMINo whose ReqQty sum is 0. SUM skips NULLs, so an RMINo whose
        ' rows all have NULL ReqQty, such as an inward-only item, sums to NULL and is kept.
        cn1.Execute(sql)


        'new add 
        sql = "INSERT INTO tempdb.dbo.Rpt_InProcess_EQP ( ENTNO,EQPNm,PartNo,ItemNme,RMINo,RMI,Unit,InProcessQty,Data,Remarks,Type)" & _
          " SELECT TrnEQP.EntNo AS Entno, MstItm.ItemNmE AS EqpNm, '' AS Partno, 'Scrape' AS ItemNme, '' AS RMINo, 'Scrap' AS RMI, " & _
          "'KG' AS Unit, TrnScrapReturn.KG * - 1 AS InProcessQty, TrnScrapReturn.Data AS Data, TrnEQP.Remarks AS Remarks, TrnScrapReturn.Data AS Type" & _
          " FROM TrnEQP INNER JOIN" & _
          " TrnScrapReturn ON Ltrim(Rtrim(TrnEqp.Series))+'-'+ltrim(rtrim(TrnEQP.Docno)) = TrnScrapReturn.EQPNo INNER JOIN" & _
          " MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE (MstItm.Data = 'EQP') AND (TrnScrapReturn.IsEditDel = 'C')" & hfqry

        ' Scrap rows are added after the pruning, so it can never remove them. InProcessQty is the
        ' negated KG, and Type comes from TrnScrapReturn.Data, which the later formulas test for
        ' 'SRM'. This join trims DocNo as text rather than using STR.
        ExecuteWithArgs(sql, hfArgs)

        sql = "Update TempDB.dbo.Rpt_InProcess_EQP set Remarks='.' where Remarks is null or remarks =''"
        ' NULL and empty remarks become the single value '.', so grouping by Remarks in the
        ' summary does not split them into two groups.
        cn1.Execute(sql)

        '' Add pending qty if no qty
        sql = "Update TempDB.dbo.Rpt_InProcess_EQP set ReqQty=0 where ReqQty is null "
        ' Rows added after the earlier fill, such as inward and scrap rows, can still hold NULL in
        ' these columns; each column is set to 0 so the arithmetic below does not yield NULL.
        cn1.Execute(sql)

        sql = "Update TempDB.dbo.Rpt_InProcess_EQP set issqty=0 where issqty is null "
        cn1.Execute(sql)

        sql = "Update TempDB.dbo.Rpt_InProcess_EQP set IssRetQty=0 where IssRetQty is null "
        cn1.Execute(sql)

        sql = "Update TempDB.dbo.Rpt_InProcess_EQP set InwQty=0 where InwQty is null"
        cn1.Execute(sql)

        sql = "Update TempDB.dbo.Rpt_InProcess_EQP set IssAmt=0 where IssAmt is null"
        cn1.Execute(sql)

        sql = "Update TempDB.dbo.Rpt_InProcess_EQP set IssRetAmt=0 where IssRetAmt is null"
        cn1.Execute(sql)

        sql = "Update TempDB.dbo.Rpt_InProcess_EQP set InprocessQty=CASE WHEN TYPE='SRM' THEN InProcessQty ELSE round((IssQty - InwQty) - IssRetQty,0) END,PendingQty=((ReqQty) - (IssQty)) + IssRetQty"
        ' In-process = issued − inward − returned, rounded to whole units, and pending = required
        ' − issued + returned; SRM rows keep their scrap figure. For example, issued 10, inward 3
        ' and returned 2 give 5 in process, and required 12 then gives 4 pending.
        cn1.Execute(sql)

        sql = "UPDATE TEMPDB.DBO.RPT_INPROCESS_EQP SET INPROCESSQTY= CASE WHEN TYPE='SRM' THEN InprocessQty WHEN IssQty - InwQty - IssRetQty >0 THEN  ISSQTY-INWQTY-ISSRETQTY ELSE 0 END"
        ' A negative in-process result becomes 0 (issued 4, inward 6 gives 0). A positive result
        ' is recomputed here without ROUND, replacing the rounded value from the step before.
        cn1.Execute(sql)

        sql = "Update TempDB.dbo.Rpt_InProcess_EQP set InpAmt=((IssAmt/IssQty) *InprocessQty) where IssQty > 0 "
        ' The amount uses the average issue rate: IssAmt 500 over IssQty 10 is 50, times 4 in
        ' process gives 200. The IssQty > 0 test avoids division by zero, and other rows keep a
        ' NULL InpAmt.
        cn1.Execute(sql)

        ' The SELECT left in sql decides the report. The item-group option totals in-process
        ' quantity and amount per item group and unit, joining RMINo to MstItm.ItemNo.
        If rballeqpsumitemgroup.Checked = True Then
            sql = " Select ItemGroup,Unit,InpQty,InpAmt From (SELECT    'RMI' As TYpe, MstGen.Name AS ItemGroup, tempdb.dbo.Rpt_InProcess_EQP.Unit, SUM(tempdb.dbo.Rpt_InProcess_EQP.InprocessQty) AS InpQty, " & _
                  " SUM(tempdb.dbo.Rpt_InProcess_EQP.InpAmt) AS InpAmt " & _
                  " FROM tempdb.dbo.Rpt_InProcess_EQP INNER JOIN " & _
                  " MstItm ON tempdb.dbo.Rpt_InProcess_EQP.RMINo = MstItm.ItemNo INNER JOIN " & _
                  " MstGen ON MstItm.ItGrCd = MstGen.MstID " & _
                  " WHERE (MstGen.MstName = 'ITEM GROUP') " & _
                  " GROUP BY MstGen.Name, tempdb.dbo.Rpt_InProcess_EQP.Unit) Temp "
        ElseIf rballeqpsummary.Checked = True Then

            ' The summary option gives one line per document, for KG rows only. It keeps items
            ' that have a requirement or SRM type and documents whose total in-process quantity is
            ' at least 1, and negative item totals are clipped to 0 before summing.
            sql = " select  TrnEQP.Series + ' - ' + LTRIM(STR(TrnEQP.DocNo)) AS DocNo ,DerivedTbl.EqpNm,TrnEqp.StartDt,DerivedTbl.Unit,TrnEQP.Qty AS QtySET," & _
                  " DERIVEDTBL.Remarks AS contracter, " & _
                  " SUM(DERIVEDTBL.InprocessQty) AS InpQty,SUM(DERIVEDTBL.InpAmt) AS InpAmt " & _
                  " from (SELECT Entno,EqpNm,Remarks, Type, RMINo, RMI, Unit, SUM(ReqQty) AS ReqQty, round(SUM(IssQty) - SUM(IssRetQty), 2) AS IssQty, " & _
                  " round(SUM(IssAmt) - SUM(issretamt), 2) AS IssAmt, SUM(InwQty) AS InwQty," & _
                  " CASE When Type='SRM' Then Sum(InProcessQty) WHEN (SUM(IssQty) - SUM(IssRetQty)) - SUM(InwQty)  < 0 THEN 0 ELSE round((SUM(IssQty) - SUM(IssRetQty)) - SUM(InwQty), 2) END AS InProcessQty," & _
                  " CASE WHEN SUM(ReqQty) - (SUM(IssQty)  - SUM(IssRetQty)) < 0 THEN 0 ELSE round(SUM(ReqQty) - (SUM(IssQty) - SUM(IssRetQty)),2) END AS PendingQty,(CASE WHEN SUM(IssQty) > 0 THEN SUM(IssAmt) / SUM(IssQty) * SUM(InprocessQty)" & _
                  " ELSE 0 END) AS Inpamt FROM TempDB.dbo.Rpt_InProcess_EQP GROUP BY EntNo,EqpNm,Type, RMINo, RMI, Unit, Remarks" & _
                  " HAVING (SUM(ReqQty) > 0) Or Type='SRM') derivedtbl  Join TrnEqp On DerivedTbl.EntNo=TrnEqp.EntNo " & _
                  " GROUP BY DERIVEDTBL.EntNo,DERIVEDTBL.EqpNm,DERIVEDTBL.Unit,DERIVEDTBL.Remarks,TrnEQP.Series,TrnEQP.DocNo,TRnEqp.StartDT, TrnEQP.Qty" & _
                  " HAVING SUM(DERIVEDTBL.InprocessQty) >= 1 AND DERIVEDTBL.Unit='KG' order by  DerivedTbl.Unit,TrnEQP.Series, convert(integer,TrnEQP.DocNo),DerivedTbl.EqpNm"

        ElseIf (Frm = "Frm_InProcessEquipment" And rbEqpcode.Checked = True) Or Frm = "Frm_ScrapMaterialReturn" Then
            ' The detail SELECT gives one row per document, type and item that has ReqQty > 0 or
            ' SRM type. The DocNo heading adds start and end dates in style 103 (dd/mm/yyyy), left
            ' blank when missing.
            sql = "Select TrnEQP.Series + ' - ' + LTRIM(STR(TrnEQP.DocNo))+' Start Date :'+IsNull(convert(varchar(10),TrnEqp.Startdt,103),' ') + " & _
                  " ' End Date :'+Isnull(convert(varchar(10),TrnEqp.Enddt,103),' ')  AS DocNo,Temp.* From (Select EntNo AS EntNo, Type, RMINo, RMI, Unit, SUM(ReqQty) AS ReqQty, round(SUM(IssQty) - SUM(IssRetQty), 2) AS IssQty, " & _
                  " round(SUM(IssAmt) - SUM(issretamt), 2) AS IssAmt, SUM(InwQty) AS InwQty, " & _
                  " CASE WHEN TYPE='SRM' THEN Sum(InprocessQty) WHEN (SUM(IssQty) - SUM(IssRetQty)) - SUM(InwQty) < 0 THEN 0 ELSE round((SUM(IssQty) - SUM(IssRetQty)) - SUM(InwQty), 2) END AS InProcessQty, " & _
                  " CASE WHEN SUM(ReqQty) - (SUM(IssQty) - SUM(IssRetQty)) < 0 THEN 0 ELSE round(SUM(ReqQty) - (SUM(IssQty) - SUM(IssRetQty)),2) END AS PendingQty" & _
                  " FROM tempdb.dbo.Rpt_InProcess_EQP " & _
                  " GROUP BY EntNo, Type, RMINo, RMI, Unit  HAVING SUM(ReqQty) > 0 Or Type='SRM') Temp Join TrnEqp On TrnEqp.EntNo=Temp.EntNo ORDER BY Temp.Unit, Temp.EntNo, Temp.Type, Temp.RMINo, Temp.RMI "

        End If
        ' The SELECT also runs here. btnprint1_Click reopens the same sql text as its report
        ' recordset, so sql must still hold it on return.
        cn1.Execute(sql)

    End Sub

    ''' <summary>
    ''' Runs the report: checks the print right again, builds the headings, refills the table
    ''' through fillitemlist1, writes the column layout to R_Set1, and exports the result.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then Exit Sub

        Dim rs, rs1 As New ADODB.Recordset
        Dim fromdate As String, todate As String
        ' The filter is cleared so fillitemlist1 starts from all documents unless it sets a
        ' document filter itself.
        hfqry = ""
        hfArgs = New String() {}
        todate = Microsoft.VisualBasic.Compatibility.VB6.Support.Format(Me.dtpickerto.Text, "dd/mmm/yyyy")
        fromdate = Microsoft.VisualBasic.Compatibility.VB6.Support.Format(Me.dtpickerfrom.Text, "dd/mmm/yyyy")
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp  "
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        ' The first company row supplies the heading t1.
        If Not rs.EOF Then t1 = rs.Fields("CmpNme").Value

        ' GetMachineName and GetMacno each read the lookup box themselves, so the heading always
        ' describes the document typed there.
        If gridtxtmacnm.TextBox1.Text <> "" Then
            t4 = "EQP Name :- " & GetMachineName(Me.gridtxtmacnm.TextBox1.Text) & "" & Space(5) & "  EQP No. :- " & GetMacno(Me.gridtxtmacnm.TextBox1.Text)
        Else
            t4 = ""
        End If
        ' With no company row, the report stops before any table work.
        If rs.EOF Then
            MsgBox(" Record Not Found ", vbCritical)
            rs.Close()
            Exit Sub
        End If

        rs.Close()

        ' fillitemlist1 leaves its report SELECT in sql, which the next Open uses.
        fillitemlist1(gridtxtmacnm.TextBox1.Text, Me.Name)

        If f = 0 Then
            rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If rs.EOF Then
                MsgBox(" Record Not Found ", vbCritical)
                rs.Close()
                Exit Sub
            End If

            ' The IPEERpt layout is deleted on every run, so the checks that follow find no rows
            ' and each mode inserts its own columns. Their field names match the columns of that
            ' mode's SELECT.
            cn1.Execute("Delete From R_Set1 where ReportName='IPEERpt'")

            If rballeqpsumitemgroup.Checked = True Then
                t5 = "All EQUIPMENT IN PROCESS REPORT - (Item Group)"
                sql = "select * from R_Set1 where ReportName='IPEERpt'"
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                dr = cmd.ExecuteReader
                If dr.Read Then
                Else
                    Inst_RSet1("ItemGroup", "ItemGroup", 35, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IPEERpt", "N", "")
                    Inst_RSet1("Unit", "Unit", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IPEERpt", "N", "")
                    Inst_RSet1("InpQty", "Inp.Qty", 10, 1, "N", "R", 1, "0", "Unit", "", "", "", "Y", "", "", "IPEERpt", "N", "")
                    Inst_RSet1("InpAmt", "Inp.Amt", 10, 1, "N", "R", 1, "0.00", "Unit", "", "", "", "Y", "", "", "IPEERpt", "N", "")

                End If

            ElseIf rballeqpsummary.Checked = True Then
                t5 = "All EQUIPMENT IN PROCESS REPORT (KG Only)"
                sql = "select * from R_Set1 where ReportName='IPEERpt'"
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                dr = cmd.ExecuteReader
                If dr.Read Then
                Else
                    Inst_RSet1("DocNo", "DocNo", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IPEERpt", "N", "")
                    Inst_RSet1("EQPNM", "EQP. Name", 35, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IPEERpt", "N", "")
                    Inst_RSet1("StartDt", "StartDate", 9, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "IPEERpt", "N", "")
                    Inst_RSet1("contracter", "Contracter Name", 20, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IPEERpt", "N", "")
                    Inst_RSet1("InpQty", "Inp.Qty", 10, 1, "N", "R", 1, "0", "Unit", "", "", "", "Y", "", "", "IPEERpt", "N", "")
                    ' The amount column is added only when ChkAmt is ticked, which is possible
                    ' only in summary mode.
                    If ChkAmt.Checked = True Then Inst_RSet1("InpAmt", "Inp.Amt", 10, 1, "N", "R", 1, "0.00", "Unit", "", "", "", "Y", "", "", "IPEERpt", "N", "")

                End If

            ElseIf (Me.Name = "Frm_InProcessEquipment" And rbEqpcode.Checked = True) Or Me.Name = "Frm_ScrapMaterialReturn" Then
                t5 = "EQUIPMENT DETAIL REPORT"
                sql = "select * from R_Set1 where ReportName='IPEERpt'"
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                dr = cmd.ExecuteReader
                If dr.Read Then
                Else
                    Inst_RSet1("RMINo", "Part No", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IPEERpt", "N", "")
                    Inst_RSet1("RMI", "Item Name", 35, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IPEERpt", "N", "")
                    Inst_RSet1("Unit", "Unit", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IPEERpt", "N", "")
                    Inst_RSet1("ReqQty", "Req.Qty", 10, 1, "N", "R", 1, "0.00", "DocNo", "Unit", "", "", "", "", "", "IPEERpt", "N", "")
                    Inst_RSet1("IssQty", "Iss.Qty", 10, 1, "N", "R", 1, "0.00", "DocNo", "Unit", "", "", "", "", "", "IPEERpt", "N", "")
                    Inst_RSet1("IssAmt", "Iss.Amt", 10, 1, "N", "R", 1, "0.00", "DocNo", "Unit", "", "", "", "", "", "IPEERpt", "N", "")
                    Inst_RSet1("InwQty", "UsedQty", 10, 1, "N", "R", 1, "0.00", "DocNo", "Unit", "", "", "", "", "", "IPEERpt", "N", "")
                    Inst_RSet1("InprocessQty", "INP.Qty", 10, 1, "N", "R", 1, "0.00", "DocNo", "Unit", "", "", "", "", "", "IPEERpt", "N", "")
                    Inst_RSet1("PendingQty", "PendingQty", 10, 1, "N", "R", 1, "0.00", "DocNo", "Unit", "", "", "", "", "", "IPEERpt", "N", "")
                End If
            End If
            cn.Close()

            ' Layout rows are read in AutoNo order and passed to Set_Repot_Format with the column
            ' settings inserted above.
            sql = "select * from R_Set1 where ReportName='IPEERpt' order By AutoNo"
            rs1.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If rs1.EOF Then
                MsgBox(" Record Not Found ", vbCritical)
                rs1.Close()
                rs.Close()
                Exit Sub
            End If

            ks002Lib.Set_Repot_Format(rs1)

            iERepoFileName = "C:\temp1\2.html"

            ServerDate()

            ' Output follows the selected report type. Any other text produces no output, but the
            ' recordsets are still closed.
            If ComboBox1.Text = "WIN" Then
                ''''' WINDOWS REPORT PRITING OPTION
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ' The HTML file written here is the one named in iERepoFileName, which FrmBrowser
                ' then shows in landscape ("L").
                ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, , , "", "", , , , 8, "L")
                FrmBrowser.PL = "L"
                FrmBrowser.Show()

            ElseIf ComboBox1.Text = "DOS" Then
                ''''' DOS REPORT PRITING OPTION
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60)
                ' The text file path is passed to dpnt.exe in its argument string.
                Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")

            ElseIf ComboBox1.Text = "EXCEL" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Excel_Export(rs, , t1, t2, t3, t4, t5, "L")

            End If

            rs.Close()
            rs1.Close()

        End If

    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs a statement on cn1 with its ? markers bound by position, args(0) to the first marker
    ''' and so on, so the array order must match the text. Each value is sent as a wide-string
    ''' input; Nothing becomes an empty string, and the size is the length but at least 1, so an
    ''' empty value still gets size 1.
    ''' </summary>
    Private Sub ExecuteWithArgs(ByVal commandText As String, ByVal args() As String)
        Dim c As New ADODB.Command
        c.ActiveConnection = cn1
        c.CommandText = commandText
        c.CommandType = ADODB.CommandTypeEnum.adCmdText
        For Each v As String In args
            Dim s As String = If(v, "")
            c.Parameters.Append(c.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, s.Length), s))
        Next
        c.Execute()
    End Sub



    Private Sub rbEqpcode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbEqpcode.CheckedChanged
        ' Only the equipment-code option reports a single document, so the lookup is enabled only
        ' while it is checked.
        If rbEqpcode.Checked = True Then
            gridtxtmacnm.Enabled = True
            gridtxtmacnm.TextBox1.Focus()
        Else
            gridtxtmacnm.Enabled = False
        End If
    End Sub

    Private Sub gridtxtmacnm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
    gridtxtmacnm.TKeyPress, rballeqpsumitemgroup.KeyPress, rballeqpsummary.KeyPress, rballeqpsumcontracter.KeyPress
        ' Pressing Enter in the lookup or in any report option moves focus to the print button.
        If e.KeyChar = ChrW(13) Then
            Me.btnprint1.Focus()
        End If
    End Sub

    Private Sub rballeqpsummary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rballeqpsummary.CheckedChanged
        ' ChkAmt is unticked whenever it is hidden, so it never stays checked outside the summary
        ' option.
        If rballeqpsummary.Checked = True Then
            ChkAmt.Visible = True
        Else
            ChkAmt.Visible = False
            ChkAmt.Checked = False
        End If

    End Sub
End Class
End Namespace
