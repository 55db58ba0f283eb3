' Prepares the equipment entry form and builds its requirement-versus-issue summary. On load, the
' code first makes sure TrnEqp has a scrapper column with no nulls. It then points each lookup
' text control at its query, proposes the next entry code and document number, and applies user
' rights. The grid click and Enter-key handlers choose an editor by column. fillitemlist rebuilds
' a scratch table in TempDB and aggregates it into the MSF grid. All methods share the sql, cmd
' and dr variables and the cn (SqlClient) and cn1 (ADODB) connections, so each step reopens or
' closes cn itself.
Imports System.Data.OleDb
Imports System.Data.SqlTypes
Imports BasDll
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_ManufacturingEquipmentEntry
    Inherits System.Windows.Forms.Form
    Dim dset, ds, dsCname As New DataSet
    Dim adp As New SqlClient.SqlDataAdapter
    Dim Pline As Integer = 0
    ''' <summary>
    ''' INI file read at load for the saved report type shown in ComboBox1.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"

    ''' <summary>
    ''' Order matters: the schema check runs before anything reads scrapper. UserRights runs after
    ''' the admin block, so rights decide the delete, print and save buttons last.
    ''' </summary>
    Private Sub Frm_ManufacturingMachineEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Checks the system catalog (sysobjects joined to syscolumns) first. ALTER TABLE therefore
        ' only runs while the column is absent, and the statement can run on every load.
        sql = "if not EXISTS  (SELECT b.name FROM   sysobjects a INNER JOIN syscolumns b ON a.id = b.id WHERE (a.name = 'TrnEqp') AND (b.name = 'scrapper')) ALTER TABLE TrnEqp ADD scrapper TINYINT"
        cmd = New SqlClient.SqlCommand(sql, cn)
        ' Close then Open leaves cn open whatever state an earlier method left it in. Closing an
        ' already closed SqlConnection does nothing.
        cn.Close()
        cn.Open()
        cmd.ExecuteNonQuery()
        ' Rows that existed before the column was added get 0, so scrapper always holds a value
        ' from here on.
        sql = "update trneqp set scrapper= 0 where scrapper is null"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        cmd.ExecuteNonQuery()

        condb()
        ServerDate()
        CenterForm(Me)
        lblmode.BackColor = lbltitle.BackColor
        Panel2.Visible = False
        Call flx_Gr()
        Call flx_Gr1()
        Call flx_Gr2()
        Call flx_Gr3()
        Call flx_Gr4()
        Call flx_Gr5()
        ' codegenerate leaves cn closed, which filldefaultseries depends on because its first Open
        ' has no Close before it.
        codegenerate()
        filldefaultseries()
        ' Default quantity of 1 is the multiplier fillitemlist applies to required quantities.
        txtqty.Text = 1
        mtbmestartdate.Enabled = False
        mtbmeenddate.Enabled = True
        ' The start date is locked and filled from ServerDateTime after ServerDate() runs.
        mtbmestartdate.Text = Convert.ToString(ServerDateTime)
        ' Equipment items with no active flag become active (0), so the EQP lookups below, which
        ' filter on ChkActInact = 0, include them.
        sql = "update mstitm set ChkActInact = 0 where Data = 'EQP' And ChkActInact is null"
        cn1.Execute(sql)
        '------------------
        Atxtset.DbQuery = "Select ItemNmE from MstItm where ChkActInact=0 " & "" & " and MstItm.Approve='1' " & " and MstItm.Approve='1'" & " and 1=1 order by ItemNmE"
        Atxtset.fieldnm = "ItemNmE"
        Atxtset.TabNm = "MstItm"

        ' Finished-goods names for MSF4 column 4, limited to Data='ITM'.
        Atxtset1.DbQuery = "Select ItemNmE from MstItm where ChkActInact=0 " & "" & " and MstItm.Approve='1' " & " and 1=1 AND ItCate='FINISH GOODS' AND Data='ITM' order by ItemNmE"
        Atxtset1.fieldnm = "ItemNmE"
        Atxtset1.TabNm = "MstItm"

        ' Finished-goods item numbers for MSF4 column 2, ordered by item code rather than by
        ' number.
        AtxtsetPINo.DbQuery = "Select ItemNo from MstItm where ChkActInact=0 " & "" & " and MstItm.Approve='1' " & " and 1=1 AND ItCate='FINISH GOODS' AND Data='ITM' order by CdItem"
        AtxtsetPINo.fieldnm = "ItemNo"
        AtxtsetPINo.TabNm = "MstItm"

        ' Lists every entry number. The control is shown only to admins, see below.
        gridtxtentno.DbQuery = "select EntNo from TrnEQP order by EntNo"
        gridtxtentno.TabNm = "TrnEQP"
        gridtxtentno.fieldnm = "EntNo"

        ' Item numbers for MSF2 column 2.
        AtxtsetPNo.DbQuery = "Select ItemNo from MstItm where ChkActInact=0 " & "" & " and MstItm.Approve='1' " & " and 1=1 order by ItemNo"
        AtxtsetPNo.fieldnm = "ItemNo"
        AtxtsetPNo.TabNm = "MstItm"
        ' Equipment names. The name chosen here is what fillitemlist resolves to an item code.
        Gridtxtequipmentname.DbQuery = "select ItemNme from MstItm where Data='EQP' And ChkActInact = 0 order by itemnme"
        Gridtxtequipmentname.fieldnm = "ItemNme"
        Gridtxtequipmentname.TabNm = "MstItm"

        GridtxtEQPNo.DbQuery = "select ItemNo from MstItm where Data='EQP' And ChkActInact = 0 order by ItemNo"
        GridtxtEQPNo.fieldnm = "ItemNo"
        GridtxtEQPNo.TabNm = "MstItm"

        gridtxtsrcheqpno.DbQuery = "select ItemNo from MstItm where Data='EQP' And ChkActInact = 0 order by ItemNo"
        gridtxtsrcheqpno.fieldnm = "ItemNo"
        gridtxtsrcheqpno.TabNm = "MstItm"
        Gridtxtsrcheqpnm.DbQuery = "select ItemNme from MstItm where Data='EQP' And ChkActInact = 0 order by itemnme"
        Gridtxtsrcheqpnm.fieldnm = "ItemNme"
        Gridtxtsrcheqpnm.TabNm = "MstItm"

        ' A missing or empty INI value falls back to "WIN"; any other stored value is shown as is.
        sValue = INIRead(sPath, "MERpt_RPT_Type", "MERpt RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If

        txtscrapper.Visible = False
        lblscrapper.Visible = False

        ' Non-admins cannot change the document number, pick an existing entry or blank the end
        ' date.
        If ADminlog = False Then
            txtdocno.ReadOnly = True
            gridtxtentno.Visible = False
            btnblankenddate.Visible = False
            txtdocno.Enabled = False
        Else
            txtdocno.ReadOnly = False
            gridtxtentno.Visible = True
            btnblankenddate.Visible = True
            txtdocno.Enabled = True
        End If
        UserRights()
        ' Keeps the end-date text as it stood when loading finished.
        E_dt = mtbmeenddate.Text
    End Sub

    ''' <summary>
    ''' Get_Right fills URights for this user, menu tag and branch. Each granted right adds one
    ''' letter in the fixed order A E D F V P; for example add, edit and print give "AEP".
    ''' </summary>
    Sub UserRights()
        Call Get_Right(UserCode, MDIParent1.ToolStripMenuItem4.Tag, branch, 1, URights)
        Dim s As String = ""
        If URights.Add = 1 Then s = s & "A"
        If URights.Edit = 1 Then s = s & "E"
        If URights.Del = 1 Then s = s & "D"
        If URights.Fshow = 1 Then s = s & "F"
        If URights.VEIW = 1 Then s = s & "V"
        If URights.Printing = 1 Then s = s & "P"

        LblRight.Text = s
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        ' Save needs at least one of add or edit; only when both are 0 is it disabled.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If
    End Sub

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        frmset(Me)
    End Sub

    ''' <summary>
    ''' EntNo carries the branch in the digits above the last six, so EntNo/1000000 equals the
    ''' branch. For branch 2 with a highest EntNo of 2000045 the proposal is 2000046; with no rows
    ''' it is "2" &amp; "000001" = 2000001. On any error txtmeecode keeps its previous text.
    ''' </summary>
    Sub codegenerate()
        Try

            cmd = New SqlClient.SqlCommand("select top 1 EntNo from TrnEQP" _
            & " where EntNo/1000000='" & branch & "'" _
            & " order by EntNo desc ", cn)
            cn.Close()
            cn.Open()
            Dim i As String
            i = Convert.ToString(cmd.ExecuteScalar)
            If i = "" Then
                txtmeecode.Text = branch & "000001"
            Else
                txtmeecode.Text = Convert.ToInt32(i) + 1
            End If
            cn.Close()
        Catch ex As Exception
            Dim s = ex.ToString
        End Try
        cn.Close()
    End Sub
    ''' <summary>
    ''' Fills the default series, then proposes the next document number within that series for the
    ''' current branch.
    ''' </summary>
    Private Sub filldefaultseries()

        Dim sno As Integer = 0
        ' The series property name depends on Soft_Type: ACC installations read ManuEQPACC_SERIES.
        If Soft_Type = "ACC" Then
            cmd = New SqlClient.SqlCommand("select Provalt from MstProperty where Proform='SERIES' AND ProNm='ManuEQPACC_SERIES'", cn)
        Else
            cmd = New SqlClient.SqlCommand("select Provalt from MstProperty where Proform='SERIES' AND ProNm='ManuEQP_SERIES'", cn)
        End If
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            ' A single space or NULL stored as the property value gives an empty series.
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                gridtxtseries.TextBox1.Text = dr.GetString(0)
            Else
                gridtxtseries.TextBox1.Text = ""
            End If
        End If
        cn.Close()

        ' Only rows with IsEditDel='C' count. For example, a maximum DocNo of 41 proposes 42, and
        ' no matching rows proposes 1.
        sql = "select Max(DocNo) from TrnEQP" _
                       & " where Series = @Series and IsEditDel='C' And TrnEQP.BranchNo='" & branchno.ToString & "'"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                sno = dr.GetInt64(0)
                sno = sno + 1
                txtdocno.Text = sno
            Else
                txtdocno.Text = 1
            End If
        End If
        cn.Close()

    End Sub

    ''' <summary>
    ''' Appends a positional ADODB input parameter, so call order must match the order of the ?
    ''' marks. Nothing becomes an empty string, and Size is at least 1 so an empty value still gets
    ''' a non-zero length.
    ''' </summary>
    Private Sub AddTextParameter(ByVal c As ADODB.Command, ByVal name As String, ByVal value As String)
        If value Is Nothing Then value = ""
        c.Parameters.Append(c.CreateParameter(name, ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, value.Length), value))
    End Sub

    ''' <summary>
    ''' Resolves an item name to its CdItem from the first matching row, or 0 when no item has that
    ''' name.
    ''' </summary>
    Private Function GetMachineCode(ByVal macnm As String) As Integer
        sql = "select Cditem from MstItm where ItemNmE = @ItemNmE"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNmE", macnm.ToString)
        dr = cmd.ExecuteReader
        If dr.Read Then
            GetMachineCode = dr.GetInt64(0)
        Else
            GetMachineCode = 0
        End If
        cn.Close()

    End Function

    Private Sub MSF2_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSF2.ClickEvent
        ' While delete-row mode is checked, clicks only move the cursor to column 2 and no editor
        ' opens. Column 2 edits by item-number lookup, column 4 by name lookup, and other columns
        ' by a plain text box.
        If chkdeleterow.Checked = False Then
            If MSF2.Col = 2 Then
                SetATextBoxPNo()
                AtxtsetPNo.gridvis()

            ElseIf MSF2.Col = 4 Then
                SetATextBox()
                Atxtset.gridvis()
            Else
                SetTextBox()
            End If

        Else
            MSF2.Col = 2
        End If
    End Sub

    Private Sub MSF2_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF2.KeyPressEvent
        If chkdeleterow.Checked = False Then
            ' Same routing as the click handler, triggered only by the Enter key (13).
            If e.keyAscii = 13 Then
                If MSF2.Col = 2 Then
                    SetATextBoxPNo()
                    AtxtsetPNo.gridvis()

                ElseIf MSF2.Col = 4 Then
                    SetATextBox()
                    Atxtset.gridvis()

                Else
                    SetTextBox()
                End If

            End If
        Else
            MSF2.Col = 2
        End If
    End Sub

    ''' <summary>
    ''' Columns 9 to 12 hold YES/NO flags, and "-" marks a flag that does not apply and cannot be
    ''' toggled.
    ''' </summary>
    Private Sub MSF3_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSF3.ClickEvent

        ' Column 11 toggles only when columns 9 and 10 are each "-" or "YES". For example, with
        ' 9=YES and 10=NO a click on 11 changes nothing.
        If MSF3.Col = 11 Then
            If MSF3.get_TextMatrix(MSF3.Row, 9) = "-" And MSF3.get_TextMatrix(MSF3.Row, 10) = "-" Then
                If MSF3.get_TextMatrix(MSF3.Row, 11) = "NO" Then
                    MSF3.set_TextMatrix(MSF3.Row, 11, "YES")
                    MSF3.CellBackColor = Color.Yellow
                ElseIf MSF3.get_TextMatrix(MSF3.Row, 11) = "YES" Then
                    MSF3.set_TextMatrix(MSF3.Row, 11, "NO")
                    MSF3.CellBackColor = Color.Pink
                End If
            ElseIf (MSF3.get_TextMatrix(MSF3.Row, 9) = "-" Or MSF3.get_TextMatrix(MSF3.Row, 9) = "YES") And (MSF3.get_TextMatrix(MSF3.Row, 10) = "-" Or MSF3.get_TextMatrix(MSF3.Row, 10) = "YES") Then
                If MSF3.get_TextMatrix(MSF3.Row, 11) = "NO" Then
                    MSF3.set_TextMatrix(MSF3.Row, 11, "YES")
                    MSF3.CellBackColor = Color.Yellow
                ElseIf MSF3.get_TextMatrix(MSF3.Row, 11) = "YES" Then
                    MSF3.set_TextMatrix(MSF3.Row, 11, "NO")
                    MSF3.CellBackColor = Color.Pink
                End If
            End If

        End If

        ' Switching column 10 or 9 from YES to NO also forces column 11 to NO, keeping 11
        ' consistent with the rule above.
        If MSF3.Col = 10 And MSF3.get_TextMatrix(MSF3.Row, 10) <> "-" Then
            If MSF3.get_TextMatrix(MSF3.Row, 10) = "NO" Then
                MSF3.set_TextMatrix(MSF3.Row, 10, "YES")
            ElseIf MSF3.get_TextMatrix(MSF3.Row, 10) = "YES" Then
                MSF3.set_TextMatrix(MSF3.Row, 10, "NO")
                MSF3.set_TextMatrix(MSF3.Row, 11, "NO")
            End If
        End If
        If MSF3.Col = 9 And MSF3.get_TextMatrix(MSF3.Row, 9) <> "-" Then
            If MSF3.get_TextMatrix(MSF3.Row, 9) = "NO" Then
                MSF3.set_TextMatrix(MSF3.Row, 9, "YES")
            ElseIf MSF3.get_TextMatrix(MSF3.Row, 9) = "YES" Then
                MSF3.set_TextMatrix(MSF3.Row, 9, "NO")
                MSF3.set_TextMatrix(MSF3.Row, 11, "NO")
            End If
        End If
        ' CellBackColor paints the current cell. After a click in column 9 or 10, that cell
        ' therefore takes the colour matching column 11: yellow for YES, pink for NO.
        If MSF3.get_TextMatrix(MSF3.Row, 11) = "YES" Then
            MSF3.CellBackColor = Color.Yellow
        ElseIf MSF3.get_TextMatrix(MSF3.Row, 11) = "NO" Then
            MSF3.CellBackColor = Color.Pink
        End If
        ' Column 12 toggles on its own, independent of columns 9 to 11.
        If MSF3.Col = 12 Then
            If MSF3.get_TextMatrix(MSF3.Row, 12) = "YES" Then
                MSF3.Col = 12
                MSF3.set_TextMatrix(MSF3.Row, 12, "NO")
                MSF3.CellBackColor = Color.Pink
            ElseIf MSF3.get_TextMatrix(MSF3.Row, 12) = "NO" Then
                MSF3.Col = 12
                MSF3.set_TextMatrix(MSF3.Row, 12, "YES")
                MSF3.CellBackColor = Color.Yellow
            End If
        End If
    End Sub

    ''' <summary>
    ''' Column 2 opens the finished-goods number lookup, column 4 the finished-goods name lookup,
    ''' column 14 a masked text box, and any other column a plain text box.
    ''' </summary>
    Private Sub MSF4_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSF4.ClickEvent
        If MSF4.Col = 2 Then
            SetATextBoxPINo()
            AtxtsetPINo.gridvis()

        ElseIf MSF4.Col = 4 Then
            SetATextBox1()
            Atxtset1.gridvis()

        ElseIf MSF4.Col = 14 Then
            SetMaskTextBox1()
        Else
            SetTextBox1()
        End If

    End Sub

    Private Sub MSF4_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF4.KeyPressEvent
        ' Same routing as the MSF4 click handler, on Enter only.
        If e.keyAscii = 13 Then

            If MSF4.Col = 2 Then
                SetATextBoxPINo()
                AtxtsetPINo.gridvis()

            ElseIf MSF4.Col = 4 Then
                SetATextBox1()
                Atxtset1.gridvis()

            ElseIf MSF4.Col = 14 Then
                SetMaskTextBox1()
            Else
                SetTextBox1()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Compares what the equipment requires per product group with what has been issued against
    ''' this entry, and fills MSF with one row per group.
    ''' </summary>
    Private Sub fillitemlist()
        Dim cnt, entryno As Integer
        cnt = 0
        Dim eq_cd As Integer

        If Gridtxtequipmentname.TextBox1.Text = "" Then
            MsgBox("Please Enter The EquipmentName !!", MsgBoxStyle.OkOnly, MsgTitle)
            Gridtxtequipmentname.TextBox1.Focus()
            Exit Sub
        End If
        ' Finds the EntNo of the document currently on screen by series and number. If no row
        ' matches, entryno stays 0.
        sql = "SELECT TrnEQP.Qty, MstItm.ItemNmE,TrnEQP.EntNo" _
                   & " FROM TrnEQP INNER JOIN" _
                   & " MstItm ON TrnEQP.EQPNm = MstItm.CdItem" _
                   & " WHERE Series = @Series AND DocNo = @DocNo"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@DocNo", txtdocno.Text)
        dr = cmd.ExecuteReader
        If dr.Read() Then
            entryno = dr.GetInt64(2)
        End If
        cn.Close()

        eq_cd = GetMachineCode(Gridtxtequipmentname.TextBox1.Text)
        ' The scratch table is emptied first, so each run starts from only the rows inserted
        ' below.
        sql = "Delete from TempDB.dbo.ME_ItemList"
        cn1.Execute(sql)
        ' RMI requirement lines store the product group directly in PartNo.
        sql = "insert into TempDB.dbo.ME_ItemList(GroupId,GroupNmE,Unit,Req_Qty,Data)" _
        & " SELECT MstGen.MstID AS GroupId, MstGen.Name AS GroupNmE, MstEQPL.Unit, MstEQPL.Qty " _
        & " AS ReqQty,'RMI' As Data FROM MstEQPL INNER JOIN MstGen ON MstEQPL.PartNo = MstGen.MstID" _
        & " WHERE MstEQPL.Data = 'RMI' AND MstEQPL.CdItem = '" & eq_cd.ToString & "' AND MstGen.MstName = 'PRODUCT GROUP' ORDER BY MstEQPL.AutoNo"
        cn1.Execute(sql)
        ' DI requirement lines name an item, and the group comes from that item's ItPGrCd.
        sql = "insert into TempDB.dbo.ME_ItemList(GroupId,GroupNmE,Unit,Req_Qty,Data)" _
         & " SELECT MstGen.MstID AS GroupId, MstGen.Name AS GroupNmE, MstEQPL.Unit, MstEQPL.Qty AS ReqQty ,'DI' As Data FROM MstEQPL INNER JOIN MstItm ON MstEQPL.ItemCode = MstItm.CdItem" _
         & " INNER JOIN MstGen ON MstItm.ItPGrCd = MstGen.MstID WHERE MstEQPL.Data = 'DI' AND MstEQPL.CdItem = '" & eq_cd.ToString & "' AND MstGen.MstName = 'PRODUCT GROUP' ORDER BY MstEQPL.AutoNo"
        cn1.Execute(sql)
        ' Issued quantities come from confirmed issues in this branch whose MachineId is this
        ' entry, with the unit taken from the group's Det1Eng.
        sql = " insert into TempDB.dbo.ME_ItemList(ItemNo,ItemNmE,GroupId,GroupNmE,Unit,Iss_Qty,Data)" _
        & " SELECT MstItm.ItemNo, MstItm.ItemNmE, MstGen.MstID AS GroupId, MstGen.Name AS GROUPNmE, MstGen.Det1Eng AS Unit, TrnIssueL.IssueQty, 'ISS' As Data FROM TrnIssue INNER JOIN" _
        & " TrnIssueL ON TrnIssue.EntNo = TrnIssueL.EntNo INNER JOIN" _
             & " MstItm ON TrnIssueL.CdItem = MstItm.CdItem INNER JOIN" _
            & " MstGen ON MstItm.ItPGrCd = MstGen.MstID" _
            & " WHERE TrnIssue.MachineId = '" & entryno.ToString & "' AND TrnIssue.IsEditDel = 'C' AND TrnIssue.Branchno = '" & branchno.ToString & "' AND MstGen.MstName = 'PRODUCT GROUP'"
        Dim issCmd As New ADODB.Command
        ' An empty masked end date reads "/  /", which means no upper bound, so only the start
        ' date is bound. Dates are sent as dd/mmm/yyyy text.
        If mtbmeenddate.Text.Trim = "/  /" Then
            sql = sql & " And TrnIssueL.IssueDt >= ?"
            AddTextParameter(issCmd, "StartDt", VB6.Format(mtbmestartdate.Text, "dd/mmm/yyyy"))
        Else
            sql = sql & " And TrnIssueL.IssueDt >= ? And TrnIssueL.IssueDt <= ?"
            AddTextParameter(issCmd, "StartDt", VB6.Format(mtbmestartdate.Text, "dd/mmm/yyyy"))
            AddTextParameter(issCmd, "EndDt", VB6.Format(mtbmeenddate.Text, "dd/mmm/yyyy"))
        End If

        sql = sql & " ORDER BY TrnIssueL.AutoNo"

        issCmd.ActiveConnection = cn1
        issCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        issCmd.CommandText = sql
        issCmd.Execute()

        ' Requirement rows have no Iss_Qty and issue rows no Req_Qty, so NULLs become 0 before
        ' summing.
        sql = "update TempDB.dbo.ME_ItemList set req_Qty=0 where req_qty is Null"
        cn1.Execute(sql)
        sql = "update TempDB.dbo.ME_ItemList set Iss_Qty=0 where Iss_qty is Null"
        cn1.Execute(sql)
        sql = "update TempDB.dbo.ME_ItemList set Diff_Qty=0 "
        cn1.Execute(sql)

        ' Rows are grouped by unit as well, so requirement and issue rows for one group merge only
        ' when their units match. For example, Req 2 with @Qty 3 and 4 issued gives Req_Qty 6,
        ' Iss_Qty 4 and Diff_Qty 2.
        sql = "SELECT GroupId, GroupNmE, Unit, SUM((Req_Qty * @Qty)) AS Req_Qty, SUM(Iss_Qty) AS Iss_Qty, SUM((Req_Qty * @Qty)) - SUM(Iss_Qty) AS Diff_Qty" _
        & " FROM TempDB.dbo.ME_ItemList GROUP BY GroupId, GroupNmE, Unit"

        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Qty", txtqty.Text)
        dr = cmd.ExecuteReader
        ' Clearing to the header row and then adding one row leaves a single blank data row. Each
        ' read fills the current row and appends another, so the grid always ends with an empty
        ' row.
        MSF.Rows = 1
        MSF.Rows = 2
        While dr.Read
            cnt = cnt + 1
            MSF.set_TextMatrix(MSF.Row, 0, cnt.ToString)
            ' Group id, name, unit and the three quantities go into columns 2, 4, 6, 8, 10 and 12;
            ' NULL or single-space values leave the cell blank.
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                MSF.set_TextMatrix(MSF.Row, 2, dr.GetInt32(0))
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And dr.IsDBNull(1) = False Then
                MSF.set_TextMatrix(MSF.Row, 4, dr.GetString(1))
            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And dr.IsDBNull(2) = False Then
                MSF.set_TextMatrix(MSF.Row, 6, dr.GetString(2))
            End If
            If Convert.ToString(dr.GetValue(3)) <> " " And dr.IsDBNull(3) = False Then
                MSF.set_TextMatrix(MSF.Row, 8, dr.GetDouble(3))
            End If
            If Convert.ToString(dr.GetValue(4)) <> " " And dr.IsDBNull(4) = False Then
                MSF.set_TextMatrix(MSF.Row, 10, dr.GetDouble(4))
            End If
            If Convert.ToString(dr.GetValue(5)) <> " " And dr.IsDBNull(5) = False Then
                MSF.set_TextMatrix(MSF.Row, 12, dr.GetDouble(5))
            End If
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
        End While
        dr.Close()
        cn.Close()
    End Sub

End Class
End Namespace
