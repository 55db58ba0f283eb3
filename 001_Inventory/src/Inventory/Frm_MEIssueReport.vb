' Builds an equipment issue report that compares required against issued quantities per product
' group for each entry of a chosen equipment, and outputs it as HTML, text or Excel. Load sets up
' the lookup queries, the date range, the output type saved in an INI file and the user's rights.
' On print, btnprint1_Click reads the company name and calls fillitemlist. fillitemlist fills two
' TempDB tables and leaves the shared sql field holding the final select. It reports success
' through flag f, so it must run before the report recordset is opened. The same cn and cn1
' connections and the shared sql, cmd and dr fields are reused across methods.
Imports KS002
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_MEIssueReport
    ''' <summary>
    ''' Report header texts: t1 gets the company name, t2 the date range, t3 the print-out time and
    ''' t5 the title; t4 is passed to the exporters as it stands.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim hfqry As String
    ''' <summary>
    ''' INI file holding the chosen output type; it is read once in Load and rewritten on every
    ''' ComboBox1 change.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    ''' <summary>
    ''' Set by fillitemlist: 1 when no equipment name was entered, 0 otherwise; btnprint1_Click
    ''' builds output only when it is 0.
    ''' </summary>
    Dim f As Integer = 0
    ''' <summary>
    ''' Filled by Get_Right in Load and read again by btnprint1_Click before printing.
    ''' </summary>
    Dim URights As URR

    Private Sub Frm_MEIssueReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        CenterForm(Me)
        ServerDate()
        ' Entry lookup is limited to the current branch and to rows whose IsEDitDel is 'C'.
        gridtxtmacnm.DbQuery = "select EntNo from TrnEQP where TrnEQP.BranchNo='" & branchno.ToString & "' and IsEDitDel='C' ORDER BY entno"
        gridtxtmacnm.fieldnm = "EntNo"
        gridtxtmacnm.TabNm = "TrnEQP"

        GridtxtEqpName.DbQuery = "SELECT DISTINCT MstItm.ItemNmE FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.Branchno = '" & branchno.ToString & "' AND TrnEQP.IsEditDel = 'C'"
        GridtxtEqpName.fieldnm = "ItemNmE"
        GridtxtEqpName.TabNm = "TrnEQP"
        GridtxtEqpName.TextBox1.Focus()

        ' If the current time falls inside fromdate..todate, the end date defaults to the server
        ' date; otherwise it shows the end of that range.
        If Now >= fromdate And Now <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If

        ' A missing or empty INI value falls back to WIN, the same default ComboBox1_TextChanged
        ' stores for empty text.
        sValue = INIRead(sPath, "MEI_RPT_Type", "MEI RPT Type", "")
        If sValue = "WIN" Then

            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If
        ' Builds a letter string from the rights flags, e.g. Add=1, VEIW=1 and Printing=1 with the
        ' others 0 give "AVP".
        Get_Right(UserCode, MDIParent1.ManufacturingEquipmentIssueReportToolStripMenuItem.Tag, branch, 1, URights)
        Dim User_Right As String = ""
        If URights.Add = 1 Then User_Right = User_Right & "A"
        If URights.Edit = 1 Then User_Right = User_Right & "E"
        If URights.Del = 1 Then User_Right = User_Right & "D"
        If URights.Fshow = 1 Then User_Right = User_Right & "F"
        If URights.VEIW = 1 Then User_Right = User_Right & "V"
        If URights.Printing = 1 Then User_Right = User_Right & "P"

        Me.LblRight.Text = User_Right
        ' Printing is allowed unless the Printing right is 0; btnprint1_Click repeats this check.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        If URights.Edit = False And URights.Add = False Then
            Exit Sub
        End If
    End Sub
    Public Sub New()
        ' This call is required by the Designer.
        InitializeComponent()
        ' frmset runs after InitializeComponent so the designer controls already exist.
        frmset(Me)
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub Frm_MEIssueReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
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
    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub
    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    ''' <summary>
    ''' Each edit is saved at once, so the last chosen type is restored the next time the form
    ''' loads.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "MEI_RPT_Type", "MEI RPT Type", "WIN")
        Else
            INIWrite(sPath, "MEI_RPT_Type", "MEI RPT Type", ComboBox1.Text)
        End If
    End Sub
    ''' <summary>
    ''' Returns the CdItem of the first MstItm row whose ItemNmE matches, or 0 when there is no
    ''' match; cn is closed and reopened so the query starts on a freshly opened connection.
    ''' </summary>
    Private Function GetMachineCode(ByVal macnm As String) As Integer
        Dim MachineCode As Integer
        sql = "select Cditem from MstItm where ItemNmE = @ItemNmE"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNmE", macnm.ToString)
        dr = cmd.ExecuteReader()
        If dr.Read = True Then
            MachineCode = dr.GetInt64(0)
        Else
            MachineCode = 0
        End If
        cn.Close()
        Return MachineCode
    End Function
    Private Sub fillitemlist()
        ' Index 0 is never used and K starts at 1, so rows fill indices from 1 upward.
        Dim jobid(50) As Integer, cnt As Integer = 0
        Dim jobQty() As Double
        Dim i, J, K As Integer
        ' An empty name sets f=1 and skips all work, so the caller produces no report.
        If GridtxtEqpName.TextBox1.Text = "" Then
            MsgBox("Please Enter The Equipment Name !!", MsgBoxStyle.OkOnly, MsgTitle)
            GridtxtEqpName.TextBox1.Focus()
            f = 1
        Else
            f = 0
            ' Both temp tables are emptied first so rows from an earlier run do not mix into this
            ' report.
            sql = "Delete from TempDB.dbo.ME_ItemList"
            cn1.Execute(sql)
            sql = "Delete from TempDB.dbo.Rpt_MEINPROC"
            cn1.Execute(sql)
            ' Sized to match jobid, so both arrays share the bound checked in the loop below.
            ReDim jobQty(50)
            K = 1

            sql = "SELECT TrnEQP.Qty, TrnEQP.EQPNo, TrnEQP.EntNo FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE MstItm.ItemNmE = @ItemNmE"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ItemNmE", GridtxtEqpName.TextBox1.Text)
            dr = cmd.ExecuteReader
            Do While dr.Read
                ' Both arrays grow together when K passes the bound, e.g. K=51 with a bound of 50
                ' resizes both to 0..102.
                If K > UBound(jobQty) Then
                    ReDim Preserve jobQty(K * 2)
                    ReDim Preserve jobid(K * 2)
                End If
                jobQty(K) = dr.GetDouble(0)
                ' The labels are overwritten per row, so they end up showing the last row read.
                lblqty.Text = jobQty(K)
                lbleqpnm.Text = dr.GetString(1)
                jobid(K) = dr.GetInt64(2)
                K = K + 1
            Loop
            cn.Close()

            ' Trims both arrays to 0..K; rows sit in indices 1..K-1.
            ReDim Preserve jobQty(K)
            ReDim Preserve jobid(K)

            ' The machine code is looked up once by name and used by the RMI and DI inserts for
            ' every entry.
            Dim macInprocNo As Integer = GetMachineCode(GridtxtEqpName.TextBox1.Text)

            ' Each entry gets three kinds of rows: RMI rows join required parts straight to the
            ' product group, DI rows reach the group through the item's ItPGrCd, and ISS rows hold
            ' the quantities actually issued for this branch.
            For J = 1 To K - 1
                sql = "insert into TempDB.dbo.ME_ItemList(GroupId,GroupNmE,Unit,Req_Qty,Data,EntNo) " & _
                     "SELECT MstGen.MstID AS GroupId, MstGen.Name AS GroupNmE, MstEQPL.Unit, MstEQPL.Qty AS ReqQty, 'RMI' AS Data,TrnEQP.EntNo " & _
                     "FROM MstEQPL INNER JOIN MstGen ON MstEQPL.PartNo = MstGen.MstID INNER JOIN TrnEQP ON MstEQPL.CdItem = TrnEQP.EQPNm " & _
                     "WHERE MstEQPL.Data = 'RMI' AND MstEQPL.CdItem = '" & macInprocNo.ToString & "' AND MstGen.MstName = 'PRODUCT GROUP' " & _
                     "AND TrnEQP.EntNo = '" & jobid(J).ToString & "' ORDER BY MstEQPL.AutoNo"
                cn1.Execute(sql)

                sql = "insert into TempDB.dbo.ME_ItemList(GroupId,GroupNmE,Unit,Req_Qty,Data,EntNo) " & _
                      "SELECT MstGen.MstID AS GroupId, MstGen.Name AS GroupNmE, MstEQPL.Unit, MstEQPL.Qty AS ReqQty, 'DI' AS Data,TrnEQP.EntNo " & _
                      "FROM MstEQPL INNER JOIN MstItm ON MstEQPL.ItemCode = MstItm.CdItem INNER JOIN MstGen ON MstItm.ItPGrCd = MstGen.MstID " & _
                      "INNER JOIN TrnEQP ON MstEQPL.CdItem = TrnEQP.EQPNm " & _
                      "WHERE MstEQPL.Data = 'DI' AND MstEQPL.CdItem = '" & macInprocNo.ToString & "' AND MstGen.MstName = 'PRODUCT GROUP' " & _
                      "AND TrnEQP.EntNo = '" & jobid(J).ToString & "' ORDER BY MstEQPL.AutoNo"
                cn1.Execute(sql)

                sql = "insert into TempDB.dbo.ME_ItemList(ItemNo,ItemNmE,GroupId,GroupNmE,Unit,Iss_Qty,Data,EntNo) " & _
                         "SELECT MstItm.ItemNo, MstItm.ItemNmE, MstGen.MstID AS GroupId, MstGen.Name AS GROUPNmE, MstGen.Det1Eng AS Unit, " & _
                         "TrnIssueL.IssueQty, 'ISS' AS Data,TrnEQP.EntNo FROM TrnIssue INNER JOIN TrnIssueL ON TrnIssue.EntNo = TrnIssueL.EntNo " & _
                         "INNER JOIN MstItm ON TrnIssueL.CdItem = MstItm.CdItem INNER JOIN " & _
                         "MstGen ON MstItm.ItPGrCd = MstGen.MstID INNER JOIN TrnEQP ON TrnIssue.MachineId = TrnEQP.EntNo WHERE " & _
                         "TrnIssue.MachineId = '" & jobid(J).ToString & "' AND TrnIssue.IsEditDel = 'C' AND TrnIssue.Branchno = '" & branchno.ToString & "' AND MstGen.MstName = 'PRODUCT GROUP' "

                ' The from-date filter is always applied, and the to-date filter only when the end
                ' picker has text; both are formatted as dd/mmm/yyyy.
                If dtpickerto.Text = "" Then
                    sql = sql + " And TrnIssueL.IssueDt >= '" & VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy") & "'"
                Else
                    sql = sql + " And TrnIssueL.IssueDt >= '" & VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy") & "'" & " And TrnIssueL.IssueDt <= '" & VB6.Format(dtpickerto.Text, "dd/mmm/yyyy") & "'"
                End If
                sql = sql + " AND TrnEQP.EntNo = '" & jobid(J).ToString & "' ORDER BY TrnIssueL.AutoNo"
                cn1.Execute(sql)
            Next

            ' RMI and DI rows have no Iss_Qty and ISS rows have no Req_Qty, so the nulls become 0
            ' to keep the sums and subtraction below from turning null.
            sql = "update TempDB.dbo.ME_ItemList set req_Qty=0 where req_qty is Null"
            cn1.Execute(sql)

            sql = "update TempDB.dbo.ME_ItemList set Iss_Qty=0 where Iss_qty is Null"
            cn1.Execute(sql)

            sql = "update TempDB.dbo.ME_ItemList set Diff_Qty=0 "
            cn1.Execute(sql)

            ' Aggregates per group and entry, scaling the required quantity by that entry's Qty,
            ' e.g. Req_Qty rows 2 and 3 with Qty 4 and issued 15 give Req_Qty 20, Iss_Qty 15 and
            ' Diff_Qty 5.
            For J = 1 To K - 1
                sql = "insert into TempDB.dbo.Rpt_MEINPROC(GroupId,GroupNmE,Req_Qty,Iss_Qty,Diff_Qty,EntNo) SELECT GroupId, " & _
                          "GroupNmE, SUM(Req_Qty  * " & jobQty(J).ToString & ") AS Req_Qty, SUM(Iss_Qty) AS Iss_Qty, " & _
                          "SUM(Req_Qty  * " & jobQty(J).ToString & ") - SUM(Iss_Qty) AS Diff_Qty,EntNo FROM TempDB.dbo.ME_ItemList " & _
                          "WHERE EntNo = '" & jobid(J).ToString & "' " & _
                            "GROUP BY GroupId, GroupNmE,EntNo"
                cn1.Execute(sql)
            Next

            ' The query is left in sql for btnprint1_Click, which opens it after this method
            ' returns.
            sql = "select GroupId,GroupNmE,Req_Qty,Iss_Qty,Diff_Qty,EntNo from TempDB.dbo.Rpt_MEINPROC"
        End If
    End Sub
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Rights are checked again so a click cannot print when the Printing right is 0.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        End If
        Dim rs, rs1 As New ADODB.Recordset
        Dim ToDate1 As String = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        Dim Fromdate1 As String = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        hfqry = ""

        ' Only CmpNme from the first company row is used, as header line t1.
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp  "
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

        ' The date range header is built from the picker texts before fillitemlist runs.
        t2 = "DATE : " & Fromdate1 & " TO " & ToDate1 & ""
        If rs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical, Nothing)
            rs.Close()
            Exit Sub
        End If
        t1 = rs.Fields("CmpNme").Value
        rs.Close()
        If rbmeissrpt.Checked = True Then
            t5 = "MANUFACTURING EQUIPMENT ISSUE REPORT"
            Call fillitemlist()
        End If
        If f = 0 Then

            ' sql now holds the Rpt_MEINPROC select left by fillitemlist.
            rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If rs.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical, Nothing)
                rs.Close()
                Exit Sub
            End If
            If rbmeissrpt.Checked = True Then
                ' The saved MEIssRpt layout is deleted first, so the check below normally finds no
                ' rows and the six column definitions are inserted again.
                cn1.Execute("Delete From R_Set1 where ReportName='MEIssRpt'")
                sql = "select * from R_Set1 where ReportName='MEIssRpt'"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                dr = cmd.ExecuteReader()
                If dr.Read = True Then
                Else
                    ' The column definitions follow the select order GroupId, GroupNmE, Req_Qty,
                    ' Iss_Qty, Diff_Qty and EntNo, with Diff_Qty labelled Pend Qty and quantities
                    ' shown with three decimals.
                    Inst_RSet1("GroupId", "Group Id", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MEIssRpt", "Y", "GroupId")
                    Inst_RSet1("GroupNmE", "GroupNmE", 25, 2, "T", "L", 1, "", "", "", "", "", "N", "", "", "MEIssRpt", "N", "")
                    Inst_RSet1("Req_Qty", "Req Qty", 10, 1, "N", "R", 1, "0.000", "", "", "", "", "N", "", "", "MEIssRpt", "N", "")
                    Inst_RSet1("Iss_Qty", "Iss Qty", 10, 1, "N", "R", 1, "0.000", "", "", "", "", "N", "", "", "MEIssRpt", "N", "")
                    Inst_RSet1("Diff_Qty", "Pend Qty", 10, 1, "N", "R", 1, "0.000", "", "", "", "", "N", "", "", "MEIssRpt", "N", "")
                    Inst_RSet1("EntNo", "EntNo", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MEIssRpt", "N", "")
                End If
            End If
            If rbmeissrpt.Checked = True Then

                sql = "select * from R_Set1 where ReportName='MEIssRpt' order By AutoNo"
            End If
            ' rs1 holds the column layout; it is handed to Set_Repot_Format before rs is exported.
            rs1.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If rs1.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical, Nothing)
                rs1.Close()
                rs.Close()
                Exit Sub
            End If
            ks002Lib.Set_Repot_Format(rs1)

            ' Set to the same path that HTML_Export writes to below.
            iERepoFileName = "C:\temp1\2.html"
            ServerDate()

            ' WIN writes HTML and shows it in FrmBrowser with PL "L"; DOS writes a text file and
            ' passes it to dpnt.exe; EXCEL exports to Excel; any other text produces no output but
            ' still closes both recordsets.
            If ComboBox1.Text = "WIN" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", , , , 8, "L")
                FrmBrowser.PL = "L"
                FrmBrowser.Show()
            ElseIf ComboBox1.Text = "DOS" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1)
                Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
            ElseIf ComboBox1.Text = "EXCEL" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Excel_Export(rs, , t1, t2, t3, t4, t5, "L", , , 0, 0, 0, 0, 0, 1)
            End If
            rs.Close()
            rs1.Close()

        End If
    End Sub

    ''' <summary>
    ''' Closes the form without touching the temp tables or the saved output type.
    ''' </summary>
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

End Class
End Namespace
