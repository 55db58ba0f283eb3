' Builds a report of the part lines with Data 'PAK' for one in-process equipment document, chosen
' by its Series-DocNo number, and exports it as HTML, plain text or Excel. Load sets up the two
' lookup boxes, the date range, the saved output type and the user's rights. The print handler
' resolves the document's EntNo, fills the header strings t1 to t5, then calls fillitemlist1 to
' rebuild TempDB.dbo.Rpt_InProcess_EFG. fillitemlist1 reports an empty selection through the field
' f and leaves its final SELECT in the shared sql variable, which the print handler then opens as
' the report recordset. Queries use two connections: cn with ADO.NET commands and cn1 with ADODB.
Imports KS002
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Public Class Frm_InProcessEquipmentFinishGoodsReport
    ''' <summary>
    ''' Header lines handed to the exporters: t1 is the company name, t2 the date range, t3 the
    ''' print time, t4 the equipment name and t5 the report title.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    ''' <summary>
    ''' Shared by every query method; each reuse replaces the previous command and reader, and
    ''' closing cn also ends any reader still open on it.
    ''' </summary>
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim hfqry As String
    ''' <summary>
    ''' INI file where the chosen output type is read in Load and written whenever ComboBox1
    ''' changes.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    ''' <summary>
    ''' Set by fillitemlist1: 1 when the equipment box was empty, 0 when the temp table was rebuilt.
    ''' Printing continues only on 0.
    ''' </summary>
    Dim f As Integer = 0
    Dim URights As URR
    Private Sub Frm_InProcessEquipmentFinishGoodsReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call condb()
        Call CenterForm(Me)
        Call ServerDate()
        ' Lists each equipment document of this branch with IsEditDel='C' as Series-DocNo, e.g.
        ' series EQ and DocNo 15 give EQ-15. fieldnm repeats that expression so typed text is
        ' matched in the same form.
        gridtxtmacnm.DbQuery = "SELECT TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) AS EQPNo, TrnEQP.EQPNo AS EqpCode, MstItm.ItemNmE as EqpName " & _
            " FROM TrnEQP INNER JOIN  MstItm ON TrnEQP.EQPNm = MstItm.CdItem " & _
            " WHERE TrnEQP.BranchNo='" & branchno.ToString & "' and (TrnEQP.Series IS NOT NULL) AND (TrnEQP.DocNo IS NOT NULL)" & _
            " AND TrnEQP.IsEditDel='C'" & _
            " AND (MstItm.Data = 'EQP') " & _
            " ORDER BY TrnEQP.Series, TrnEQP.DocNo"
        gridtxtmacnm.fieldnm = "Series+ '-' + LTRIM(STR( DocNo ))"
        gridtxtmacnm.TabNm = "TrnEQP"
        gridtxtmacnm.CheckValue = True

        GridtxtEqpName.DbQuery = "SELECT DISTINCT MstItm.ItemNmE FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.Branchno = '" & branchno.ToString & "' AND TrnEQP.IsEditDel = 'C'"
        GridtxtEqpName.fieldnm = "ItemNmE"
        GridtxtEqpName.TabNm = "TrnEQP"
        GridtxtEqpName.TextBox1.Focus()

        ' When the current time lies within fromdate..todate, the range ends at the server date;
        ' otherwise the whole fromdate..todate range is shown.
        If Now >= fromdate And Now <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If
        ' Restores the last output type, and an empty value falls back to WIN. Setting
        ' ComboBox1.Text here can fire ComboBox1_TextChanged, which writes the value back to the
        ' INI file.
        sValue = INIRead(sPath, "IPEFGR_RPT_Type", "IPEFGR RPT Type", "")
        If sValue = "WIN" Then
            Me.ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            Me.ComboBox1.Text = "WIN"
        Else
            Me.ComboBox1.Text = sValue
        End If

        Dim rsright As String
        ' Builds a letter code from the rights flags, e.g. Add=1 and Printing=1 give "AP". The
        ' print button is enabled only when Printing is not 0.
        Call Get_Right(UserCode, MDIParent1.InProcessEquipmentFinishGoodsToolStripMenuItem.Tag, branch, 1, URights)
        rsright = ""
        If URights.Add = 1 Then
            rsright = rsright & "A"
        End If
        If URights.Edit = 1 Then
            rsright = rsright & "E"
        End If
        If URights.Del = 1 Then
            rsright = rsright & "D"
        End If
        If URights.Fshow = 1 Then
            rsright = rsright & "F"
        End If
        If URights.VEIW = 1 Then
            rsright = rsright & "V"
        End If
        If URights.Printing = 1 Then
            rsright = rsright & "P"
        End If
        LblRight.Text = rsright
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If URights.Edit = 0 And URights.Add = 0 Then
        End If
    End Sub
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Call frmset(Me)
    End Sub
    Private Sub Frm_InProcessEquipmentFinishGoodsReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Call FormRePaint(Me)
    End Sub
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Call GropboxRePaint(Panel1)
    End Sub
    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        Call GropboxRePaint(Panel4)
    End Sub
    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        Call GropboxRePaint(Panel5)
    End Sub
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        ' An empty box is stored as WIN.
        If ComboBox1.Text = "" Then Call INIWrite(sPath, "IPEFGR_RPT_Type", "IPEFGR RPT Type", "WIN") Else Call INIWrite(sPath, "IPEFGR_RPT_Type", "IPEFGR RPT Type", ComboBox1.Text)
    End Sub
    ''' <summary>
    ''' Returns the item name of the document typed in gridtxtmacnm, not of macnm. macnm is
    ''' overwritten by the EntNo found for that text, and only when no EntNo is found is the passed
    ''' value used as the EntNo. With no matching name the result is "0". Leaves cn closed.
    ''' </summary>
    Private Function GetMachineCode(ByVal macnm As String) As String
        sql = "Select EntNo FROM TrnEQP WHERE (Branchno = '" & branchno.ToString & "') AND (Series + '-' + LTRIM(STR(DocNo)) = @EqpNo)"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EqpNo", gridtxtmacnm.TextBox1.Text)
        dr = cmd.ExecuteReader()
        If dr.Read Then
            macnm = dr.GetValue(0)
        End If
        sql = "SELECT MstItm.ItemNmE FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.EntNo = @EntNo"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", macnm.ToString)
        dr = cmd.ExecuteReader()
        If dr.Read Then
            GetMachineCode = dr.GetString(0)
        Else
            GetMachineCode = 0
        End If
        cn.Close()
    End Function
    ''' <summary>
    ''' Runs on each key press in the name box and lists every matching document of this branch in
    ''' lbleqpcd as Series-DocNo followed by EQPNo. DocNo is read with GetInt64, which throws if the
    ''' column is not a 64-bit integer.
    ''' </summary>
    Private Sub GridtxtEqpName_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtEqpName.TKeyPress
        sql = "SELECT TrnEQP.Qty, TrnEQP.EQPNo, TrnEQP.Series,TrnEQP.DocNo,MstItm.ItemNmE FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE MstItm.ItemNmE = @ItemNmE AND TrnEQP.Branchno = @Branchno AND TrnEQP.IsEditDel = 'C'"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNmE", GridtxtEqpName.TextBox1.Text)
        cmd.Parameters.AddWithValue("@Branchno", branchno.ToString)
        dr = cmd.ExecuteReader()
        Dim i As Integer
        lbleqpcd.Text = ""
        Do While dr.Read()
            lbleqpcd.Text = lbleqpcd.Text & dr.GetString(2) & "-" & dr.GetInt64(3).ToString() & "   " & dr.GetString(1) & "     "
            i = i + 1
        Loop
        cn.Close()
    End Sub
    Private Sub gridtxtmacnm_DGVKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridtxtmacnm.DGVKeyUp
        If gridtxtmacnm.DataGridView1.RowCount > 0 Then
            ' EqpNo, EqpCode and EqpName are the column aliases in the lookup query set in Load;
            ' renaming them there breaks this line.
            lbleqpnm.Text = NullStr(gridtxtmacnm.DataGridView1("EqpNo", gridtxtmacnm.DataGridView1.CurrentRow.Index).Value) & " " & NullStr(gridtxtmacnm.DataGridView1("EqpCode", gridtxtmacnm.DataGridView1.CurrentRow.Index).Value) & " " & NullStr(gridtxtmacnm.DataGridView1("EqpName", gridtxtmacnm.DataGridView1.CurrentRow.Index).Value)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the temp report table for the document typed in gridtxtmacnm. Callers check f
    ''' afterwards and rely on sql, which this method leaves set to the report SELECT.
    ''' </summary>
    Private Sub fillitemlist1()
        Dim iBufferCount As Integer = 0
        ' Slots 1 to 50 hold Series-DocNo pairs; index 0 is never used.
        Dim myarray As String() = New String(50) {}
        Dim w1, k1 As Integer
        Dim ary() As String
        If gridtxtmacnm.TextBox1.Text = "" Then
            MsgBox("Please Enter The Equipment Code !!", , MsgTitle)
            GridtxtEqpName.TextBox1.Focus()
            f = 1
            Exit Sub
        End If
        f = 0
        ' The temp table is emptied first so rows from an earlier run never appear in this report.
        sql = "Delete from TempDB.dbo.Rpt_InProcess_EFG"
        cn1.Execute(sql)
        Dim number(50) As Double
        w1 = 1

        Dim avalue1 As String
        avalue1 = ""
        ' Converts the typed Series-DocNo text to EntNo. If no row matches, avalue1 stays an empty
        ' string and is passed on as the EntNo.
        sql = "Select EntNo FROM TrnEQP WHERE (Branchno = '" & branchno.ToString & "') AND (Series + '-' + LTRIM(STR(DocNo)) = @EqpNo)"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EqpNo", gridtxtmacnm.TextBox1.Text)
        dr = cmd.ExecuteReader()
        If dr.Read Then
            avalue1 = dr.GetValue(0)
        End If
        ' The inner join to MstItm drops documents whose EQPNm has no item master row.
        sql = "SELECT TrnEQP.Qty, TrnEQP.EQPNo, TrnEQP.Series,TrnEQP.DocNo FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.EntNo = @EntNo"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", avalue1)
        dr = cmd.ExecuteReader()
        While dr.Read
            myarray(w1) = dr.GetString(2) & "-" & dr.GetInt64(3).ToString()
            w1 = w1 + 1
        End While
        cn.Close()
        ' Trims the arrays to w1 slots, so the loop below covers indices 1 to w1 - 1, exactly the
        ' rows just read.
        ReDim Preserve number(w1)
        ReDim Preserve myarray(w1)
        For k1 = 1 To w1 - 1
            ' Splits the pair back on '-', e.g. "EQ-15" gives Series "EQ" and DocNo "15".
            ary = myarray(k1).Split(CChar("-"))

            ' Copies the document's PAK lines, ordered by AutoNo, together with the equipment
            ' name, part name and unit from MstItm and the header remarks. The two ? markers take
            ' Series and DocNo in that order.
            sql = "insert into TempDB.dbo.Rpt_InProcess_EFG(EntNo,EQPNmE,PartNo,ItemNmE,Unit,Qty,Final,YesORNo,Data,Remarks)" & _
            "SELECT TrnEQPL.EntNo, MstItm_1.ItemNmE AS EQPNM, TrnEQPL.PartNo, MstItm_2.ItemNmE, MstItm_2.Unit, " & _
            "TrnEQPL.UQty As Qty, TrnEQPL.Final, TrnEQPL.YESORNO,'PAK' As Data, TrnEQP.Remarks FROM MstItm INNER JOIN TrnEQPL ON " & _
            "MstItm.CdItem = TrnEQPL.ItemCode INNER JOIN TrnEQP ON TrnEQPL.EntNo = TrnEQP.EntNo INNER JOIN MstItm " & _
            "MstItm_1 ON TrnEQP.EQPNm = MstItm_1.CdItem INNER JOIN MstItm MstItm_2 ON TrnEQPL.PartNo = MstItm_2.ItemNo " & _
            "WHERE TrnEQPL.Data = 'PAK' AND TrnEQP.Series = ? AND TrnEQP.DocNo = ? ORDER BY TrnEQPL.AutoNo"

            Dim insCmd As New ADODB.Command
            insCmd.ActiveConnection = cn1
            insCmd.CommandText = sql
            insCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
            ' ADODB binds ? markers by position, so Series must be appended before DocNo. Each
            ' parameter is sized to its value's length, at least 1.
            insCmd.Parameters.Append(insCmd.CreateParameter("Series", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, ary(0).ToString.Length), ary(0).ToString))
            insCmd.Parameters.Append(insCmd.CreateParameter("DocNo", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, ary(1).ToString.Length), ary(1).ToString))
            insCmd.Execute()

        Next k1

        ' The result of this execution is discarded, but sql keeps the text and btnprint1_Click
        ' opens it as the report recordset. Rows with zero Qty are left out, and EntNo is shown
        ' with the remarks appended.
        sql = "Select EntNo +'     ' + Remarks as EntNo,EQPNmE,PartNo,ItemNmE,Unit,Qty,Final,YesORNo FROM TempDB.dbo.Rpt_InProcess_EFG WHERE (Qty <> 0)"
        cn1.Execute(sql)

    End Sub
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Rights are checked again at click time, so printing stops whenever Printing is 0.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        End If

        Dim rset, rset1 As New ADODB.Recordset
        Dim rsrowno, todate1, fromdate1 As String
        Dim avalue1, avalue2 As String
        avalue1 = ""
        ' EntNo of the typed document, used only for the t4 heading.
        sql = "Select EntNo FROM TrnEQP WHERE (Branchno = '" & branchno.ToString & "') AND (Series + '-' + LTRIM(STR(DocNo)) = @EqpNo)"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EqpNo", gridtxtmacnm.TextBox1.Text)
        dr = cmd.ExecuteReader()
        If dr.Read Then
            avalue1 = dr.GetValue(0)
        End If
        If gridtxtmacnm.TextBox1.Text = "" Then
            MsgBox("Please Enter Eqpment Name", MsgBoxStyle.Information, MsgTitle)
            Exit Sub
        End If
        hfqry = ""

        ' Both dates are reformatted as day/abbreviated month/year for the t2 heading.
        todate1 = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        fromdate1 = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp  "
        ' Only the first MstCmp row is used. With no row, the report stops below with Record Not
        ' Found.
        rset.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If Not rset.EOF Then t1 = rset.Fields("CmpNme").Value
        t2 = "DATE : " & fromdate1 & " TO " & todate1 & ""

        cn.Close()
        cn.Open()
        Dim macnm As String = ""
        sql = "SELECT Series + ' - ' + LTRIM(STR(DocNo)) AS mname FROM TrnEQP WHERE EntNo = @EntNo"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", avalue1)
        dr = cmd.ExecuteReader()
        If dr.Read Then
            macnm = dr.GetString(0)
        End If
        ' GetMachineCode closes cn, which also ends the reader opened just above.
        t4 = "EQP Name :- " & macnm & " " & GetMachineCode(gridtxtmacnm.TextBox1.Text)
        If rset.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rset.Close()
            Exit Sub
        End If
        rset.Close()
        t5 = "EQUIPMENT FINISH GOODS REQUIRE REPORT"

        ' After this call, sql holds the temp-table SELECT, and that is what rset opens below.
        Call fillitemlist1()

        If f = 0 Then
            rset.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If rset.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rset.Close()
                Exit Sub
            End If
            ' Layout rows for IPEFGRpt are deleted first, so the check below finds none and the
            ' column layout is rebuilt on every print.
            cn1.Execute("Delete From R_Set1 where ReportName='IPEFGRpt'")
            sql = "select * from R_Set1 where ReportName='IPEFGRpt'"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            dr = cmd.ExecuteReader()
            If dr.Read Then
            Else
                Call Inst_RSet1("EntNo", "Ent No", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IPEFGRpt", "N", "")
                Call Inst_RSet1("PartNo", "Part No", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IPEFGRpt", "N", "")
                Call Inst_RSet1("ItemNmE", "Item Name", 35, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IPEFGRpt", "N", "")
                Call Inst_RSet1("Unit", "Unit", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IPEFGRpt", "N", "")
                Call Inst_RSet1("Qty", "Qty", 10, 1, "N", "R", 1, "0.00", "EntNo", "Unit", "EntNo", "Unit", "Y", "", "", "IPEFGRpt", "N", "")
                Call Inst_RSet1("Final", "Status", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IPEFGRpt", "N", "")
                Call Inst_RSet1("YesORNo", "Yes/No", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IPEFGRpt", "N", "")
            End If
            cn.Close()
            sql = "select * from R_Set1 where ReportName='IPEFGRpt' order By AutoNo"
            ' The layout rows, ordered by AutoNo, are passed to Set_Repot_Format before exporting.
            rset1.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If rset1.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rset1.Close()
                rset.Close()
                Exit Sub
            Else
                ks002Lib.Set_Repot_Format(rset1)
            End If

            iERepoFileName = "C:\temp1\2.html"
            Call ServerDate()
            ' Output follows the combo text: WIN writes an HTML file and shows FrmBrowser, DOS
            ' writes a text file and starts dpnt.exe on it, and EXCEL exports with an empty file
            ' name. Any other text exports nothing, but both recordsets are still closed.
            If ComboBox1.Text = "WIN" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.HTML_Export(rset, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
                FrmBrowser.PL = "L"
                FrmBrowser.Show()
            ElseIf ComboBox1.Text = "DOS" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Text_Rpt(rset, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
            ElseIf ComboBox1.Text = "EXCEL" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Excel_Export(rset, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
            End If

            rset.Close()
            rset1.Close()
        End If

    End Sub
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
    Private Sub gridtxtmacnm_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtmacnm.TKeyPress
        ' Enter moves focus to the print button instead of printing directly.
        If e.KeyChar = Chr(13) Then
            btnprint1.Focus()
        End If
    End Sub


End Class
End Namespace
