' Builds an equipment in-process material report: the user picks an equipment document, and the
' form compares required material with issued material over a date range. Load sets up the
' equipment lookup, the date range, the saved output type and the user's rights. On print,
' fillitemlist1 clears a scratch table in TempDB and fills it with requirement rows and issue rows
' for every equipment entry of the same item. It then leaves the grouped report query in the
' shared sql variable. btnprint1_Click opens that query, rebuilds the column layout in R_Set1 and
' sends the rows to HTML, a text file or Excel.
Imports System.Convert
Imports System.String
Imports System.Data.SqlClient
Imports System.DateTime
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility


Namespace Inventory
Public Class Frm_InProcess
    ''' <summary>
    ''' Report header texts, filled in btnprint1_Click and passed together to every exporter:
    ''' company name, date range, print time, equipment name and title.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim hfqry As String
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    ''' <summary>
    ''' Set to 1 by the fill routines when no equipment name was entered, and 0 otherwise;
    ''' btnprint1_Click produces output only while it is 0.
    ''' </summary>
    Dim f As Integer = 0
    ''' <summary>
    ''' Filled by Get_Right in Load and read again in btnprint1_Click, so printing rights are
    ''' checked on both open and click.
    ''' </summary>
    Dim URights As Module1.URR

    Private Sub Frm_InProcess_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call condb()
        CenterForm(Me)
        Call ServerDate()

        gridtxtmacnm.fieldnm = "EntNo"
        gridtxtmacnm.TabNm = "TrnEQP"
        ' Lookup rows show the document as Series-DocNo. STR pads the number to width 10 and LTRIM
        ' strips the padding, so series A with DocNo 12 appears as "A-12". Only confirmed ('C')
        ' documents of the current branch whose item is of Data 'EQP' are listed.
        GridtxtEqpName.DbQuery = "SELECT TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) AS EQPNo, TrnEQP.EQPNo AS EqpCode, MstItm.ItemNmE as EqpName " & _
                                     " FROM TrnEQP INNER JOIN  MstItm ON TrnEQP.EQPNm = MstItm.CdItem " & _
                                     " WHERE TrnEQP.BranchNo='" & branchno.ToString & "' and (TrnEQP.Series IS NOT NULL) AND (TrnEQP.DocNo IS NOT NULL) AND TRNEQP.ISEDITDEL='C' AND (MstItm.Data = 'EQP')  ORDER BY TrnEQP.Series, TrnEQP.DocNo"
        ' Same Series-DocNo expression as the EQPNo column above, so typed text is matched in the
        ' same form that fillitemlist1 later compares against.
        GridtxtEqpName.fieldnm = "Series+ '-' + LTRIM(STR( DocNo ))"

        GridtxtEqpName.TabNm = "TrnEQP"
        GridtxtEqpName.CheckValue = True
        GridtxtEqpName.TextBox1.Focus()

        ' Inside the period, the range runs from the period start up to today's server date;
        ' outside it, the whole period is used.
        If Now() >= fromdate And Now() <= todate Then
            Me.dtpickerfrom.Text = fromdate
            Me.dtpickerto.Value = CDate(ServerDateTime)
        Else
            Me.dtpickerfrom.Text = fromdate
            Me.dtpickerto.Text = todate
        End If

        ' The saved output type defaults to WIN when the INI key is missing or empty; any other
        ' stored value is shown as is.
        sValue = INIRead(sPath, "MEIP_RPT_Type", "MEIP RPT Type", "")
        If sValue = "WIN" Then
            Me.ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            Me.ComboBox1.Text = "WIN"
        Else : Me.ComboBox1.Text = sValue
        End If
        Dim fright As String
        ' Rights are fetched for the menu item whose Tag identifies this report, then summarised
        ' as letters, e.g. Add and Printing only gives "AP".
        Get_Right(UserCode, MDIParent1.MEINPROCESSREPORTToolStripMenuItem.Tag, branch, 1, URights)
        fright = ""
        If URights.Add = 1 Then
            fright = fright & "A"
        End If
        If URights.Edit = 1 Then
            fright = fright & "E"
        End If
        If URights.Del = 1 Then
            fright = fright & "D"
        End If
        If URights.Fshow = 1 Then
            fright = fright & "F"
        End If
        If URights.VEIW = 1 Then
            fright = fright & "V"
        End If
        If URights.Printing = 1 Then
            fright = fright & "P"
        End If
        LblRight.Text = fright
        ' Printing is the only right that changes behaviour here; without it the print button
        ' stays disabled.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If URights.Edit = 0 And URights.Add = 0 Then
            Exit Sub
        End If


    End Sub

    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    Private Sub Frm_InProcess_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub

    Private Sub TabPage1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage1.Paint
        GropboxRePaint(TabPage1)
    End Sub

    Private Sub TabPage2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage2.Paint
        GropboxRePaint(TabPage2)
    End Sub

    Private Sub TabPage3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage3.Paint
        GropboxRePaint(TabPage3)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    ''' <summary>
    ''' Persists the chosen output type on every change, storing WIN for an empty box. Load's
    ''' assignment to ComboBox1.Text can raise this event as well, which writes the value back on
    ''' opening.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If Me.ComboBox1.Text = "" Then
            INIWrite(sPath, "MEIP_RPT_Type", "MEIP RPT Type", "WIN")
        Else
            INIWrite(sPath, "MEIP_RPT_Type", "MEIP RPT Type", Me.ComboBox1.Text)
        End If
    End Sub

    ''' <summary>
    ''' Maps an item name to its CdItem code, returning 0 when no item has that name; with duplicate
    ''' names the first row read is used.
    ''' </summary>
    Private Function GetMachineCode(ByVal macnm As String) As Integer
        sql = "select Cditem from MstItm where ItemNmE = @ItemNmE"
        ' Closing before opening resets the shared connection whatever state an earlier caller
        ' left it in; closing it afterwards also ends the reader held in dr.
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNmE", macnm.ToString)
        dr = cmd.ExecuteReader()
        If dr.Read Then
            GetMachineCode = dr.GetInt64(0)
        Else
            GetMachineCode = 0
        End If
        cn.Close()
    End Function

    ''' <summary>
    ''' Runs a query on the ADO connection cn1 with positional '?' placeholders. The values fill
    ''' them strictly in the order given, so callers must pass them in the order the '?' marks
    ''' appear. Each is sent as varchar sized to its length, with a minimum of 1 so an empty string
    ''' still gets a valid size.
    ''' </summary>
    Private Sub ExecWithParams(ByVal query As String, ByVal ParamArray values() As String)
        Dim c As New ADODB.Command
        c.ActiveConnection = cn1
        c.CommandText = query
        c.CommandType = ADODB.CommandTypeEnum.adCmdText
        For Each v As String In values
            c.Parameters.Append(c.CreateParameter("", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(v.Length, 1), v))
        Next
        c.Execute()
    End Sub

    ''' <summary>
    ''' Aggregates requirement and issue quantities per product group for the typed equipment item
    ''' name, through TempDB.dbo.ME_ItemList into TempDB.dbo.Rpt_MEINPROC.
    ''' </summary>
    Private Sub fillitemlist()
        Dim eqcd(50) As Integer
        Dim m As Integer = 0
        Dim i, eqpcode As Integer
        If GridtxtEqpName.TextBox1.Text = "" Then
            MsgBox("Please Enter The Equipment Name !!", , MsgTitle)
            GridtxtEqpName.TextBox1.Focus()
            f = 1
            Exit Sub
        Else : f = 0
            ' Both scratch tables are emptied first, so each run starts from this equipment's rows
            ' only.
            sql = "Delete from TempDB.dbo.ME_ItemList"
            cn1.Execute(sql)
            sql = "Delete from TempDB.dbo.Rpt_MEINPROC"
            cn1.Execute(sql)

            Dim eq_qty(50) As Double
            Dim j As Integer

            j = 1

            sql = "SELECT TrnEQP.Qty, TrnEQP.EQPNo, TrnEQP.EntNo FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE MstItm.ItemNmE = @ItemNmE"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ItemNmE", GridtxtEqpName.TextBox1.Text)
            dr = cmd.ExecuteReader()

            ' Rows are stored from index 1; the labels end up showing the last row read.
            While dr.Read()
                eq_qty(j) = dr.GetDouble(0)
                lblqty.Text = eq_qty(j)
                lbleqpnm.Text = dr.GetString(1)
                eqcd(j) = dr.GetInt64(2)
                j = j + 1
            End While
            cn.Close()
            ' j is one past the last filled slot, e.g. three rows leave j = 4, and the loop below
            ' then covers 1 to 3.
            ReDim Preserve eq_qty(j)
            ReDim Preserve eqcd(j)

            eqpcode = GetMachineCode(GridtxtEqpName.TextBox1.Text)
            For i = 1 To j - 1
                ' Per equipment entry, three inserts are made: RMI requirement lines keyed by part
                ' group, DI requirement lines keyed by the item's product group, and ISS lines
                ' from confirmed or pending issues against that entry.
                sql = "insert into TempDB.dbo.ME_ItemList(GroupId,GroupNmE,Unit,Req_Qty,Data,EntNo) " & _
                      "SELECT MstGen.MstID AS GroupId, MstGen.Name AS GroupNmE, MstEQPL.Unit, MstEQPL.Qty AS ReqQty, 'RMI' AS Data,TrnEQP.EntNo " & _
                      "FROM MstEQPL INNER JOIN MstGen ON MstEQPL.PartNo = MstGen.MstID INNER JOIN TrnEQP ON MstEQPL.CdItem = TrnEQP.EQPNm " & _
                      "WHERE MstEQPL.Data = 'RMI' AND MstEQPL.CdItem = '" & eqpcode.ToString & "' AND MstGen.MstName = 'PRODUCT GROUP' AND TrnEQP.EntNo = '" & eqcd(i).ToString & "' ORDER BY MstEQPL.AutoNo"
                cn1.Execute(sql)
                sql = "insert into TempDB.dbo.ME_ItemList(GroupId,GroupNmE,Unit,Req_Qty,Data,EntNo) " & _
                      "SELECT MstGen.MstID AS GroupId, MstGen.Name AS GroupNmE, MstEQPL.Unit, MstEQPL.Qty AS ReqQty, 'DI' AS Data,TrnEQP.EntNo " & _
                      "FROM MstEQPL INNER JOIN MstItm ON MstEQPL.ItemCode = MstItm.CdItem INNER JOIN MstGen ON MstItm.ItPGrCd = MstGen.MstID INNER JOIN TrnEQP ON MstEQPL.CdItem = TrnEQP.EQPNm " & _
                      "WHERE MstEQPL.Data = 'DI' AND MstEQPL.CdItem = '" & eqpcode.ToString & "' AND MstGen.MstName = 'PRODUCT GROUP' AND TrnEQP.EntNo = '" & eqcd(i).ToString & "' ORDER BY MstEQPL.AutoNo"
                cn1.Execute(sql)
                sql = "insert into TempDB.dbo.ME_ItemList(ItemNo,ItemNmE,GroupId,GroupNmE,Unit,Iss_Qty,Data,EntNo) " & _
                      "SELECT MstItm.ItemNo, MstItm.ItemNmE, MstGen.MstID AS GroupId, MstGen.Name AS GROUPNmE, MstGen.Det1Eng AS Unit, TrnIssueL.IssueQty, 'ISS' AS Data,TrnEQP.EntNo " & _
                      "FROM TrnIssue INNER JOIN TrnIssueL ON TrnIssue.EntNo = TrnIssueL.EntNo INNER JOIN MstItm ON TrnIssueL.CdItem = MstItm.CdItem INNER JOIN MstGen ON MstItm.ItPGrCd = MstGen.MstID INNER JOIN TrnEQP ON TrnIssue.MachineId = TrnEQP.EntNo " & _
                      "WHERE TrnIssue.MachineId = '" & eqcd(i).ToString & "' AND (TrnIssue.IsEditDel = 'C' Or TrnIssue.IsEditDel = 'P') AND TrnIssue.Branchno = '" & branchno.ToString & "' AND MstGen.MstName = 'PRODUCT GROUP' "
                ' With no to-date text only the lower bound filters issue dates; dates are sent as
                ' day/abbreviated-month/year text.
                If Me.dtpickerto.Text = "" Then
                    sql = sql & " And TrnIssueL.IssueDt >= '" & VB6.Format((Me.dtpickerfrom.Text), "dd/mmm/yyyy") & "'"
                Else : sql = sql & " And TrnIssueL.IssueDt >= '" & VB6.Format((Me.dtpickerfrom.Text), "dd/mmm/yyyy") & "' And TrnIssueL.IssueDt <= '" & VB6.Format((Me.dtpickerto.Text), "dd/mmm/yyyy") & "'"
                End If
                sql = sql & " AND TrnEQP.EntNo = '" & eqcd(i).ToString & "' " & _
                  "ORDER BY TrnIssueL.AutoNo"
                cn1.Execute(sql)
            Next

            ' Nulls become 0 because requirement rows carry no issue quantity and issue rows no
            ' requirement, and a null would make the later sums and differences null.
            sql = "update TempDB.dbo.ME_ItemList set req_Qty=0 where req_qty is Null"
            cn1.Execute(sql)
            sql = "update TempDB.dbo.ME_ItemList set Iss_Qty=0 where Iss_qty is Null"
            cn1.Execute(sql)
            sql = "update TempDB.dbo.ME_ItemList set Diff_Qty=0 "
            cn1.Execute(sql)
            ' Groups by product group and entry. Diff_Qty here is the scaled requirement minus the
            ' issued quantity, so the zeroing of Diff_Qty above does not feed this result.
            sql = "insert into TempDB.dbo.Rpt_MEINPROC(GroupId,GroupNmE,Req_Qty,Iss_Qty,Diff_Qty,EntNo) " & _
                  "SELECT GroupId, GroupNmE, SUM(Req_Qty  * " & eq_qty(i).ToString & ") AS Req_Qty, SUM(Iss_Qty) AS Iss_Qty, SUM(Req_Qty  * " & eq_qty(i).ToString & ") - SUM(Iss_Qty) AS Diff_Qty,EntNo " & _
                  "FROM TempDB.dbo.ME_ItemList " & _
                  "GROUP BY GroupId, GroupNmE,EntNo"
            cn1.Execute(sql)
            sql = "select GroupId,GroupNmE,Req_Qty,Iss_Qty,Diff_Qty,EntNo from TempDB.dbo.Rpt_MEINPROC"
        End If
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------

    Private Sub fillitemlist1()
        ' Fills TempDB.dbo.Rpt_ME_InProcess for all entries of the selected equipment's item and
        ' leaves the grouped report query in sql for btnprint1_Click to open.
        Dim eqpno(50) As String
        Dim m As Integer = 0
        Dim i, eqpcode As Integer
        If GridtxtEqpName.TextBox1.Text = "" Then
            MsgBox("Please Enter The Equipment Name !!", , MsgTitle)
            GridtxtEqpName.TextBox1.Focus()
            f = 1
            Exit Sub
        Else : f = 0
            sql = "Delete from TempDB.dbo.Rpt_ME_InProcess"
            cn1.Execute(sql)

            Dim req_qty(50) As Double
            Dim j As Integer
            Dim eqpcode11 As String
            j = 1
            eqpcode11 = ""

            ' Resolves the typed Series-DocNo in the current branch to its item name. If nothing
            ' matches, eqpcode11 stays empty, and the later lookups match no item and get code 0.
            sql = "Select  MstItm.ItemNmE" & _
                 " FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem" & _
                 " WHERE (Branchno = '" & branchno.ToString & "') AND (Series + '-' + LTRIM(STR(DocNo)) = @EqpNo)"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@EqpNo", GridtxtEqpName.TextBox1.Text)
            dr = cmd.ExecuteReader()

            If dr.Read Then
                eqpcode11 = dr.GetValue(0)
            End If


            ' Collects every equipment document of that item (not limited to the branch) as
            ' "Series-DocNo" strings, growing the array when more than 50 are read.
            sql = "SELECT TrnEQP.Qty, TrnEQP.EQPNo, TrnEQP.Series,TrnEQP.DocNo FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE MstItm.ItemNmE = @ItemNmE"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ItemNmE", eqpcode11)
            dr = cmd.ExecuteReader()

            While dr.Read()
                If j > UBound(eqpno) Then ReDim Preserve eqpno(j)
                eqpno(j) = dr.GetString(2) & "-" & dr.GetInt64(3).ToString
                j = j + 1
            End While
            cn.Close()


            ReDim Preserve req_qty(j)
            ReDim Preserve eqpno(j)

            eqpcode = GetMachineCode(eqpcode11)

            For i = 1 To j - 1

                ' Splitting "A-12" gives s(0) = "A" (Series) and s(1) = "12" (DocNo). This relies
                ' on the series text holding no hyphen, since only the first two parts are used.
                Dim s() As String
                s = eqpno(i).Split("-"c)


                ' RMI rows expand each entry line marked YESORNO = 'NO' into its MstFGIL
                ' components, with requirement = component Qty × line UQty, e.g. 2 per unit × 5
                ' units = 10.
                sql = "insert into TempDB.dbo.Rpt_ME_InProcess(EntNo,EQPNmE,PartNo,ItemNmE,Unit,Req_Qty,Data,Remarks)" & _
                "SELECT TrnEQP.EntNo, MstItm_1.ItemNmE AS EQPNME, MstItm_2.ItemNo, MstItm_2.ItemNmE, MstGen.Name AS Unit, MstFGIL.Qty * TrnEQPL.UQty AS Req_Qty, 'RMI' AS Data,TrnEQP.Remarks " & _
                "FROM MstItm MstItm_1 INNER JOIN MstFGIL ON MstItm_1.CdItem = MstFGIL.FGICode INNER JOIN MstItm MstItm_2 ON MstFGIL.CdItem = MstItm_2.CdItem INNER JOIN MstGen ON MstItm_2.PurchaseUnit = MstGen.MstID " & _
                "INNER JOIN TrnEQP INNER JOIN MstItm MstItm_3 ON TrnEQP.EQPNm = MstItm_3.CdItem INNER JOIN TrnEQPL ON TrnEQP.EntNo = TrnEQPL.EntNo ON MstFGIL.FGICode = TrnEQPL.ItemCode INNER JOIN MstEQPL ON TrnEQPL.ItemCode = MstEQPL.ItemCode " & _
                "WHERE MstGen.MstName = 'UNIT' AND MstEQPL.Data = 'PAK' AND MstEQPL.CdItem = '" & eqpcode.ToString & "' AND TrnEQP.Series = ? AND TrnEQP.Docno = ?  AND TrnEQPL.YESORNO = 'NO' ORDER BY MstEQPL.AutoNo"
                ExecWithParams(sql, s(0).ToString, s(1).ToString)

                ' PAK rows take lines marked YESORNO = 'YES' directly, with their own UQty as the
                ' requirement.
                sql = "insert into TempDB.dbo.Rpt_ME_InProcess(EntNo,EQPNmE,PartNo,ItemNmE,Unit,Req_Qty,Data,Remarks)" & _
                  "SELECT TrnEQPL.EntNo, MstItm.ItemNmE AS eqpnme, TrnEQPL.PartNo, MstItm_1.ItemNmE, MstGen.Name AS Unit, TrnEQPL.UQty AS Req_Qty, 'PAK' AS Data, TrnEQP.Remarks" & _
                  " FROM TrnEQP INNER JOIN TrnEQPL ON TrnEQP.EntNo = TrnEQPL.EntNo INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem INNER JOIN MstItm MstItm_1 ON TrnEQPL.ItemCode = MstItm_1.CdItem INNER JOIN MstGen ON MstItm_1.PurchaseUnit = MstGen.MstID" & _
                  " WHERE TrnEQPL.YESORNO = 'YES' AND MstGen.MstName = 'UNIT' AND (TrnEQP.Series = ?) AND (TrnEQP.DocNo = ?)"
                ExecWithParams(sql, s(0).ToString, s(1).ToString)

                ' DI rows scale the item's DI list by the document quantity, e.g. 3 per equipment
                ' × Qty 4 = 12.
                sql = "insert into TempDB.dbo.Rpt_ME_InProcess(EntNo,EQPNmE,PartNo,ItemNmE,Unit,Req_Qty,Data,Remarks)" & _
                " SELECT TrnEQP.EntNo, MstItm_2.ItemNmE AS EQPNM, MstEQPL.PartNo, MstItm_1.ItemNmE, MstEQPL.Unit, MstEQPL.Qty * TrnEQP.Qty AS Req_Qty,'DI' AS Data,TrnEQP.Remarks " & _
                " FROM MstEQPL INNER JOIN TrnEQP ON MstEQPL.CdItem = TrnEQP.EQPNm INNER JOIN  MstItm MstItm_1 ON MstEQPL.PartNo = MstItm_1.ItemNo INNER JOIN MstItm MstItm_2 ON TrnEQP.EQPNm = MstItm_2.CdItem" & _
                " WHERE MstEQPL.Data = 'DI' AND MstEQPL.CdItem = '" & eqpcode.ToString & "' AND TrnEQP.Series = ? AND TrnEQP.Docno = ? ORDER BY MstEQPL.AutoNo"
                ExecWithParams(sql, s(0).ToString, s(1).ToString)

                ' Issues are linked through MachineId holding the full Series-DocNo text. DISTINCT
                ' includes AutoNo so two identical issue lines still count separately.
                sql = "Insert Into TempDB.dbo.Rpt_ME_InProcess(EntNo,EQPNmE,PartNo,ItemNmE,Unit,Iss_Qty,Data,Remarks,AuNo)" & _
                "SELECT Distinct TrnEQP.EntNo, MstItm_1.ItemNmE AS EQPNM, MstItm.ItemNo AS PartNo, MstItm.ItemNmE, MstGen.Name AS UNIT, TrnIssueL.IssueQty, 'ISS' AS Data, TrnEQP.Remarks, TrnIssueL.AutoNo" & _
                " FROM TrnIssueL INNER JOIN TrnIssue ON TrnIssueL.EntNo = TrnIssue.EntNo INNER JOIN MstItm ON TrnIssueL.CdItem = MstItm.CdItem INNER JOIN TrnEQP ON TrnIssue.MachineId = TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo))" & _
                " INNER JOIN MstItm MstItm_1 ON TrnEQP.EQPNm = MstItm_1.CdItem INNER JOIN MstGen ON MstItm.PurchaseUnit = MstGen.MstID" & _
                " WHERE MstGen.MstName = 'UNIT' AND TrnIssue.MachineId = ? AND (TrnIssue.IsEditDel = 'C' Or TrnIssue.IsEditDel = 'P') AND TrnIssue.Branchno = '" & branchno.ToString & "' "
                If dtpickerto.Text = "" Then
                    sql = sql & " And TrnIssueL.IssueDt >= '" & VB6.Format((dtpickerfrom.Text), "dd/mmm/yyyy") & "'"
                Else : sql = sql & " And TrnIssueL.IssueDt >= '" & VB6.Format((dtpickerfrom.Text), "dd/mmm/yyyy") & "' And TrnIssueL.IssueDt <= '" & VB6.Format((dtpickerto.Text), "dd/mmm/yyyy") & "'"
                End If
                sql = sql & " AND TrnEQP.Series = ? AND TrnEQP.DocNo = ?  ORDER BY TrnIssueL.AutoNo"
                ' Arguments follow the placeholder order: MachineId, then Series, then DocNo.
                ExecWithParams(sql, eqpno(i).ToString, s(0).ToString, s(1).ToString)
            Next

            sql = "update TempDB.dbo.Rpt_ME_InProcess set req_Qty=0 where req_qty is Null"
            cn1.Execute(sql)
            sql = "update TempDB.dbo.Rpt_ME_InProcess set Iss_Qty=0 where Iss_qty is Null"
            cn1.Execute(sql)
            sql = "update TempDB.dbo.Rpt_ME_InProcess set Diff_Qty=0 "
            cn1.Execute(sql)
            ' The report label below concatenates EntNo with Remarks. SQL Server returns null when
            ' either side is null by default, so blank remarks become '.' to keep the entry number
            ' visible.
            sql = "Update TempDB.dbo.Rpt_ME_InProcess set Remarks='.' where Remarks is null or remarks =''"
            cn1.Execute(sql)

            ' Requirement and issue rows of the same part, unit and entry are summed together,
            ' e.g. required 10 and issued 4 give a pending 6. HAVING drops parts that were issued
            ' without any requirement.
            sql = "Select EntNo +'     ' + Remarks as EntNo,PartNo,ItemNmE,Unit,SUM(Req_Qty) as Req_Qty,Sum(Iss_Qty) as Iss_Qty,SUM(Req_Qty)-Sum(Iss_Qty) as Diff_Qty" & _
                " FROM TempDB.dbo.Rpt_ME_InProcess" & _
                " GROUP BY Unit,EntNo,PartNo,ItemNmE,Remarks HAVING SUM(Req_Qty) >0"
            cn1.Execute(sql)
        End If
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------------------------


    Private Sub btnprint1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Rights are checked again at click time, so the button cannot print even if it was
        ' enabled elsewhere.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        End If
        Dim oRs As New ADODB.RecordsetClass
        Dim oRs1 As New ADODB.RecordsetClass
        hfqry = ""
        Dim toda, fromda As String
        Dim pp As Integer = 0
        toda = VB6.Format((Me.dtpickerto.Text), "dd/mmm/yyyy")
        fromda = VB6.Format((Me.dtpickerfrom.Text), "dd/mmm/yyyy")

        ' Company details supply the first header line; without a company row nothing is printed.
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp  "
        oRs.Open(sql, cn1, 1, 1)

        If Not oRs.EOF Then t1 = oRs("CmpNme").Value


        t2 = "DATE : " & fromda & " TO " & toda & ""
        t4 = "EQP Name :- " & GridtxtEqpName.TextBox1.Text

        If oRs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            oRs.Close()
        Else : oRs.Close()

            If rbmeissrpt.Checked = True Then
                t5 = "EQUIPMENT DETAIL REPORT"
                Call fillitemlist1()
            End If

            ' At this point sql holds whichever query set it last: the grouped report from
            ' fillitemlist1 when rbmeissrpt is checked, otherwise the company query above.
            If f = 0 Then

                oRs.Open(sql, cn1, 1, 1)
                If oRs.EOF = True Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    oRs.Close()
                    Exit Sub

                End If

                If rbmeissrpt.Checked = True Then
                    ' The layout rows were just deleted, so the read below normally finds nothing
                    ' and the six column definitions are written afresh on each print.
                    sql = "Delete From R_Set1 where ReportName='MEIPRpt'"
                    cn1.Execute(sql)

                    sql = "select * from R_Set1 where ReportName='MEIPRpt'"
                    Call cn.Close() : Call cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader()
                    pp = 0
                    If dr.Read Then
                    Else
                        Inst_RSet1("PartNo", "Part No", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MEIPRpt", "N", "")
                        Inst_RSet1("ItemNmE", "Item Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MEIPRpt", "N", "")
                        Inst_RSet1("Unit", "Unit", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MEIPRpt", "N", "")
                        ' The three quantity columns are numeric, right-aligned, formatted to
                        ' three decimals and carry EntNo and Unit arguments, unlike the three text
                        ' columns.
                        Inst_RSet1("Req_Qty", "Req Qty", 10, 1, "N", "R", 1, "0.000", "EntNo", "Unit", "EntNo", "Unit", "Y", "", "", "MEIPRpt", "N", "")
                        Inst_RSet1("Iss_Qty", "Iss Qty", 10, 1, "N", "R", 1, "0.000", "EntNo", "Unit", "EntNo", "Unit", "Y", "", "", "MEIPRpt", "N", "")
                        Inst_RSet1("Diff_Qty", "Pend Qty", 10, 1, "N", "R", 1, "0.000", "EntNo", "Unit", "EntNo", "Unit", "Y", "", "", "MEIPRpt", "N", "")

                    End If
                    dr.Close()
                    cn.Close()
                End If

                If rbmeissrpt.Checked = True Then
                    ' Ordered by AutoNo so the columns come back in the order they were inserted
                    ' above.
                    sql = "select * from R_Set1 where ReportName='MEIPRpt' order By AutoNo"
                End If

                oRs1.Open(sql, cn1, 1, 1)
                If oRs1.EOF = True Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    oRs1.Close()
                    oRs.Close()
                    Exit Sub
                End If
                ' The layout is applied before any export, so all three output types use the same
                ' column set.
                ks002Lib.Set_Repot_Format(oRs1)
                iERepoFileName = "C:\temp1\2.html"
                ' Refreshes ServerDateTime so the print time in t3 reflects this click rather than
                ' form load.
                Call ServerDate()

                ' Output follows the combo text exactly; a value other than WIN, DOS or EXCEL
                ' produces no output but still closes the recordsets.
                If ComboBox1.Text = "WIN" Then
                    t3 = "Print-Out Date Time : " + ServerDateTime.ToString + ""

                    ks002Lib.HTML_Export(oRs, iERepoFileName, t1, t2, t3, t4, t5, pp)
                    FrmBrowser.PL = "L"
                    FrmBrowser.Show()

                ElseIf Me.ComboBox1.Text = "DOS" Then

                    t3 = "Print-Out Date Time : " + ServerDateTime.ToString + ""
                    ks002Lib.Text_Rpt(oRs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                    ' The text report is written to a fixed file and then handed to an external
                    ' program in the same folder.
                    Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")

                ElseIf Me.ComboBox1.Text = "EXCEL" Then
                    t3 = "Print-Out Date Time : " + ServerDateTime.ToString + ""
                    ks002Lib.Excel_Export(oRs, , t1, t2, t3, t4, t5, "L")
                End If


                oRs.Close()
                oRs1.Close()
            End If
        End If
    End Sub
    Private Sub btnexit1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the highlighted lookup row using the EqpNo, EqpCode and EqpName aliases defined in
    ''' Load's query, separated by spaces.
    ''' </summary>
    Private Sub GridtxtEqpName_DGVKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridtxtEqpName.DGVKeyUp
        If GridtxtEqpName.DataGridView1.RowCount > 0 Then
            lbleqpcd.Text = NullStr(GridtxtEqpName.DataGridView1.Item("EqpNo", GridtxtEqpName.DataGridView1.CurrentRow.Index).Value) & " " & NullStr(GridtxtEqpName.DataGridView1.Item("EqpCode", GridtxtEqpName.DataGridView1.CurrentRow.Index).Value) & " " & NullStr(GridtxtEqpName.DataGridView1.Item("EqpName", GridtxtEqpName.DataGridView1.CurrentRow.Index).Value)
        End If
    End Sub

    Private Sub GridtxtEqpName_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtEqpName.TKeyPress
        ' Enter in the equipment box moves focus to the print button so the report can be run from
        ' the keyboard.
        If Asc(e.KeyChar) = Keys.Enter Then
            btnprint1.Focus()
        End If
    End Sub

    Private Sub gridtxtmacnm_DGVKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridtxtmacnm.DGVKeyUp

    End Sub
End Class
End Namespace
