' Builds an equipment-wise report of the raw materials, direct items and packing items behind one
' equipment document, and exports it as HTML, plain text or Excel. The user picks an equipment
' number through a lookup textbox. Printing resolves that number to an entry number, refills the
' TempDB.dbo.Rpt_EFGRMI work table with three insert queries per matching Series-DocNo, and then
' reads the table back. fillitemlist1 and btnprint1_Click talk through the shared sql variable and
' the field f: fillitemlist1 leaves the report query in sql and sets f to 0 on success, or to 1
' when no equipment code was entered. The chosen output format is kept in an INI file between
' sessions, and the print button follows the user's Printing right.
Imports KS002
Imports ADODB
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Public Class Frm_EquipmentFinishGoodsRawMaterialReport
    ''' <summary>
    ''' t1 to t5 hold the five header lines passed to every exporter: company name, date range,
    ''' print time, equipment line and title.
    ''' </summary>
    Dim t1 As String
    Dim t2 As String
    Dim t3 As String
    Dim t4 As String
    Dim t5 As String
    Private cmd As SqlClient.SqlCommand
    Private dr As SqlClient.SqlDataReader
    Dim hfqry As String
    ''' <summary>
    ''' INI file that stores the chosen output format under the EFGRMIR_RPT_Type entry; it is read
    ''' on load and written whenever ComboBox1 changes.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    ''' <summary>
    ''' Set by fillitemlist1 to 1 when no equipment code was entered and the report must stop, or to
    ''' 0 when the work table was filled; btnprint1_Click checks it right after the call.
    ''' </summary>
    Dim f As Integer = 0
    ''' <summary>
    ''' Rights record filled by Get_Right on load; its Printing value gates the print button both on
    ''' load and on every click.
    ''' </summary>
    Dim URights As URR
    Private Sub Frm_EquipmentFinishGoodsRawMaterialReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        condb()
        CenterForm(Me)
        ServerDate()
        ' Equipment number lookup limited to completed ('C') documents of this branch that have a
        ' series and number and whose item is marked EQP. EQPNo is Series, a dash and the trimmed
        ' DocNo, the same expression that fieldnm, GetMachineCode and fillitemlist1 match against.
        gridtxtmacnm.DbQuery = "SELECT TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) AS EQPNo, TrnEQP.EQPNo AS EqpCode, MstItm.ItemNmE as EqpName " & _
                           " FROM TrnEQP INNER JOIN " & _
                           " MstItm ON TrnEQP.EQPNm = MstItm.CdItem " & _
                           " WHERE TrnEQP.BranchNo='" & branchno.ToString & "' and (TrnEQP.Series IS NOT NULL) AND (TrnEQP.DocNo IS NOT NULL) AND TrnEQP.IsEditDel='C' AND (MstItm.Data = 'EQP') " & _
                           " ORDER BY TrnEQP.Series, TrnEQP.DocNo"
        gridtxtmacnm.fieldnm = "Series+ '-' + LTRIM(STR( DocNo ))"
        gridtxtmacnm.TabNm = "TrnEQP"
        gridtxtmacnm.CheckValue = True

        ' Distinct equipment names for the second lookup; typing in it lists the matching
        ' documents in lbleqpcd through GridtxtEqpName_TKeyPress.
        GridtxtEqpName.DbQuery = "SELECT DISTINCT MstItm.ItemNmE FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.Branchno = '" & branchno.ToString & "' AND TrnEQP.IsEditDel = 'C'"

        GridtxtEqpName.fieldnm = "ItemNmE"
        GridtxtEqpName.TabNm = "TrnEQP"
        GridtxtEqpName.TextBox1.Focus()

        ' When the current time lies within fromdate..todate, the range ends at today's server
        ' date; otherwise it covers the whole fromdate..todate range.
        If Now >= fromdate And Now <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If

        ' An empty or missing entry falls back to WIN, and any other stored text, such as DOS or
        ' EXCEL, is restored as it is.
        sValue = INIRead(sPath, "EFGRMIR_RPT_Type", "EFGRMIR RPT Type", "")
        If sValue = "WIN" Then
            Me.ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            Me.ComboBox1.Text = "WIN"
        Else
            Me.ComboBox1.Text = sValue
        End If
        Get_Right(UserCode, MDIParent1.EquipmentFinishGoodsRawMaterialReportToolStripMenuItem.Tag, branch, 1, URights)
        ' Builds a letter code of the granted rights in the fixed order A, E, D, F, V, P; for
        ' example, Add and Printing only give "AP".
        Dim str As String = ""
        If URights.Add = 1 Then
            str = str & "A"
        End If
        If URights.Edit = 1 Then
            str = str & "E"
        End If
        If URights.Del = 1 Then
            str = str & "D"
        End If
        If URights.Fshow = 1 Then
            str = str & "F"
        End If
        If URights.VEIW = 1 Then
            str = str & "V"
        End If
        If URights.Printing = 1 Then
            str = str & "P"
        End If
        LblRight.Text = str
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If URights.Edit = 0 And URights.Add = 0 Then
            Exit Sub
        End If

    End Sub
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        frmset(Me)
        'Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Saves every change at once, so the next load reopens with the same format; clearing the box
    ''' stores WIN.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If Me.ComboBox1.Text = "" Then
            INIWrite(sPath, "EFGRMIR_RPT_Type", "EFGRMIR RPT Type", "WIN")
        Else
            INIWrite(sPath, "EFGRMIR_RPT_Type", "EFGRMIR RPT Type", Me.ComboBox1.Text)
        End If
    End Sub
    ''' <summary>
    ''' Returns the equipment item name for the number typed in gridtxtmacnm, which becomes part of
    ''' the t4 header. The first query maps the Series-DocNo text to EntNo; when nothing matches,
    ''' macnm keeps the text passed in and is used as the entry number as it stands. The second
    ''' query joins MstItm for the name, and the result is "0" when that query also finds nothing.
    ''' </summary>
    Private Function GetMachineCode(ByVal macnm As String) As String
        sql = "Select EntNo FROM TrnEQP WHERE (Branchno = @branchno) AND (Series + '-' + LTRIM(STR(DocNo)) = @eqpno)"
        ' Closing cn before each command also closes the reader left open by the previous query,
        ' since dr is never closed explicitly and a connection cannot run a new command while a
        ' reader is open on it.
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@branchno", branchno.ToString)
        cmd.Parameters.AddWithValue("@eqpno", gridtxtmacnm.TextBox1.Text)
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            macnm = dr.GetValue(0)
        Else
        End If
        sql = "SELECT MstItm.ItemNmE FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.EntNo = @entno"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@entno", macnm.ToString)
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            GetMachineCode = dr.GetValue(0)
        Else
            GetMachineCode = 0
        End If
        cn.Close()
    End Function
    ''' <summary>
    ''' Refreshes lbleqpcd on every key press with all completed documents of this branch whose
    ''' equipment name equals the text typed so far. For example, Series EQ, DocNo 12 and EQPNo M7
    ''' add "EQ-12   M7     ". DocNo must come back as a 64-bit integer for GetInt64 to read it.
    ''' </summary>
    Private Sub GridtxtEqpName_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtEqpName.TKeyPress
        sql = "SELECT TrnEQP.Qty, TrnEQP.EQPNo, TrnEQP.Series,TrnEQP.DocNo,MstItm.ItemNmE FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE MstItm.ItemNmE = @itemname AND TrnEQP.Branchno = @branchno AND TrnEQP.IsEditDel = 'C'"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@itemname", GridtxtEqpName.TextBox1.Text)
        cmd.Parameters.AddWithValue("@branchno", branchno.ToString)
        dr = cmd.ExecuteReader()

        lbleqpcd.Text = ""
        Dim i As Integer
        While dr.Read()
            lbleqpcd.Text = lbleqpcd.Text + dr.GetString(2) + "-" + dr.GetInt64(3).ToString + "   " + dr.GetString(1) + "     "
            i = i + 1
        End While
        cn.Close()
    End Sub

    ''' <summary>
    ''' Shows the highlighted lookup row as number, code and name, with NullStr guarding empty
    ''' cells; nothing changes when the grid has no rows.
    ''' </summary>
    Private Sub gridtxtmacnm_DGVKeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridtxtmacnm.DGVKeyUp
        If gridtxtmacnm.DataGridView1.RowCount > 0 Then
            lbleqpnm.Text = NullStr(gridtxtmacnm.DataGridView1.Item("EqpNo", gridtxtmacnm.DataGridView1.CurrentRow.Index).Value) + " " + NullStr(gridtxtmacnm.DataGridView1.Item("EqpCode", gridtxtmacnm.DataGridView1.CurrentRow.Index).Value) + " " + NullStr(gridtxtmacnm.DataGridView1.Item("EqpName", gridtxtmacnm.DataGridView1.CurrentRow.Index).Value)
        Else
        End If
    End Sub
    Private Sub Frm_EquipmentFinishGoodsRawMaterialReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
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
    ''' Refills TempDB.dbo.Rpt_EFGRMI for the equipment number in gridtxtmacnm and leaves in sql the
    ''' query that reads the table back for printing. The table is emptied first, so rows from an
    ''' earlier run never mix in.
    ''' </summary>
    Private Sub fillitemlist1()
        Dim I As Integer
        Dim STK() As Double
        Dim RMIN As String
        Dim RECCT As Integer
        Dim itm As String
        Dim asplit() As String
        ReDim asplit(0 To 50)
        ' Stops before any database work and sets f = 1, so btnprint1_Click prints nothing.
        If gridtxtmacnm.TextBox1.Text = "" Then
            MsgBox("Please Enter The Equipment Code !!", MsgBoxStyle.OkOnly, MsgTitle)
            GridtxtEqpName.Focus()
            f = 1
            Exit Sub
        Else
            f = 0
            sql = "Delete from TempDB.dbo.Rpt_EFGRMI"
            cn1.Execute(sql)
            ReDim STK(0 To 50)
            I = 1
            RMIN = ""
            ' Resolves the typed Series-DocNo to EntNo; RMIN stays empty when no document matches,
            ' so the next query finds no rows and the table stays empty.
            sql = "Select EntNo FROM TrnEQP WHERE (Branchno = @branchno) AND (Series + '-' + LTRIM(STR(DocNo)) = @eqpno)"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@branchno", branchno.ToString)
            cmd.Parameters.AddWithValue("@eqpno", gridtxtmacnm.TextBox1.Text)
            dr = cmd.ExecuteReader()
            If dr.Read() Then
                RMIN = dr.GetValue(0)
            Else
            End If
            sql = "SELECT TrnEQP.Qty, TrnEQP.EQPNo, TrnEQP.Series,TrnEQP.DocNo FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.EntNo = @entno"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@entno", RMIN)
            dr = cmd.ExecuteReader()
            While dr.Read()
                asplit(I) = dr.GetString(2) & "-" & dr.GetInt64(3).ToString
                I = I + 1
            End While
            cn.Close()
            ' Trims both arrays to 0..I; the loop below then visits indices 1..I-1, which are
            ' exactly the n collected keys.
            ReDim Preserve STK(0 To I)
            ReDim Preserve asplit(0 To I)
            For RECCT = 1 To I - 1
                itm = asplit(RECCT)
                ' Splits the key back into its parts; for example, "EQ-12" gives Series "EQ" and
                ' DocNo "12", which are bound in that order to the two ? placeholders.
                Dim Simparr() As String = itm.Split("-")
                ' RMI rows: for each packing line with YESORNO = 'NO', every raw material listed
                ' in MstFGIL for the line's item, with quantity MstFGIL.Qty times the line's UQty;
                ' for example, 2.5 per unit on a line of 4 gives RMIQTY 10.
                sql = "Insert into TempDB.dbo.Rpt_EFGRMI(EntNo,EQPNM,PartNo,ItemNmE,UQty,RMINo,RMI,Unit,PlusMinus,RMIQTY,Data)" & _
                      "SELECT TrnEQPL.EntNo, MstItm_1.ItemNmE AS EQPNM, TrnEQPL.PartNo, MstItm_2.ItemNmE, TrnEQPL.UQty AS Qty, MstItm_3.ItemNo AS RMINo, MstItm_3.ItemNmE AS RMIName, MstGen.Name AS UNIT, MstFGIL.PlusMinus, MstFGIL.Qty * TrnEQPL.UQty AS RMIQTY, 'RMI' AS Data " & _
                      "FROM MstItm MstItm_3 INNER JOIN " & _
                      "MstFGIL ON MstItm_3.CdItem = MstFGIL.CdItem INNER JOIN " & _
                      "MstItm MstItm_4 INNER JOIN " & _
                      "TrnEQPL ON MstItm_4.CdItem = TrnEQPL.ItemCode INNER JOIN " & _
                      "TrnEQP ON TrnEQPL.EntNo = TrnEQP.EntNo INNER JOIN " & _
                      "MstItm MstItm_1 ON TrnEQP.EQPNm = MstItm_1.CdItem INNER JOIN " & _
                      "MstItm MstItm_2 ON TrnEQPL.PartNo = MstItm_2.ItemNo ON MstFGIL.FGICode = TrnEQPL.ItemCode INNER JOIN " & _
                      "MstGen ON MstItm_3.PurchaseUnit = MstGen.MstID " & _
                      "WHERE TrnEQPL.Data = 'PAK' AND TrnEQP.Series = ? AND TrnEQP.DocNo = ? AND TrnEQPL.YESORNO = 'NO' AND MstGen.MstName = 'UNIT' " & _
                      "ORDER BY TrnEQPL.AutoNo"
                ExecuteForSeriesDocNo(sql, Simparr(0).ToString, Simparr(1).ToString)
                ' DI rows: direct items listed in MstEQPL for the equipment item, with quantity
                ' MstEQPL.Qty times the document's Qty (3 per unit on 2 units gives 6). The
                ' quantity is stored as both UQty and RMIQTY, and the item itself serves as both
                ' part and raw material.
                sql = "Insert into TempDB.dbo.Rpt_EFGRMI(EntNo,EQPNM,PartNo,ItemNmE,UQty,RMINo,RMI,Unit,RMIQTY,Data)" & _
                      "SELECT TrnEQP.EntNo, MstItm_1.ItemNmE AS EQPNM, MstItm.ItemNo AS PartNo, MstItm.ItemNmE, MstEQPL.Qty * TrnEQP.Qty AS Qty, MstItm.ItemNo AS RMINo, MstItm.ItemNmE AS RMI, MstGen.Name AS UNIT, MstEQPL.Qty * TrnEQP.Qty AS Qty, 'DI' AS Data " & _
                      "FROM MstEQPL INNER JOIN " & _
                      "MstItm ON MstEQPL.ItemCode = MstItm.CdItem INNER JOIN " & _
                      "TrnEQP ON MstEQPL.CdItem = TrnEQP.EQPNm INNER JOIN " & _
                      "MstItm MstItm_1 ON TrnEQP.EQPNm = MstItm_1.CdItem INNER JOIN " & _
                      "MstGen ON MstItm.PurchaseUnit = MstGen.MstID " & _
                      "WHERE MstEQPL.Data = 'DI' AND TrnEQP.Series = ? AND TrnEQP.DocNo = ? AND MstGen.MstName = 'UNIT' " & _
                      "ORDER BY MstEQPL.AutoNo"
                ExecuteForSeriesDocNo(sql, Simparr(0).ToString, Simparr(1).ToString)

                ' PAK rows: packing lines with YESORNO = 'YES' are reported as their own raw
                ' material, with RMIQTY equal to UQty.
                sql = "Insert into TempDB.dbo.Rpt_EFGRMI(EntNo,EQPNM,PartNo,ItemNmE,UQty,RMINo,RMI,Unit,RMIQTY,Data)" & _
"SELECT TrnEQPL.EntNo, MstItm_1.ItemNmE AS EQPNM, TrnEQPL.PartNo, MstItm.ItemNmE, TrnEQPL.UQty, MstItm.ItemNo AS RMINo, MstItm.ItemNmE AS RMI, MstGen.Name AS UNIT, TrnEQPL.UQty AS RMIQTY, 'PAK' AS data " & _
"FROM TrnEQPL INNER JOIN " & _
"MstItm ON TrnEQPL.ItemCode = MstItm.CdItem INNER JOIN " & _
"TrnEQP ON TrnEQPL.EntNo = TrnEQP.EntNo INNER JOIN " & _
"MstItm MstItm_1 ON TrnEQP.EQPNm = MstItm_1.CdItem INNER JOIN " & _
"MstGen ON MstItm.PurchaseUnit = MstGen.MstID " & _
"WHERE TrnEQPL.Data = 'PAK' AND TrnEQP.Series = ? AND TrnEQP.DocNo = ? AND TrnEQPL.YESORNO = 'YES' AND MstGen.MstName = 'UNIT' " & _
"ORDER BY TrnEQPL.AutoNo"
                ExecuteForSeriesDocNo(sql, Simparr(0).ToString, Simparr(1).ToString)

            Next RECCT
            ' ItemName pads or cuts PartNo to 10 characters and ItemNmE to 50, then appends " :- "
            ' and the unit quantity, so the rows of one item line up. Zero quantities are dropped,
            ' and rows are sorted by item name, unit and raw material. btnprint1_Click reopens
            ' whatever sql holds after this call, so this must stay the last assignment to sql
            ' here.
            sql = "Select EntNo ,EQPNm,left(PartNo+space(10),10) +' ' +left(ItemNmE+space(50),50) + ' :- ' +str( Uqty)  As ItemName,UQty,RMINo,RMI,Unit,PlusMinus,RMIQty,Data FROM TempDB.dbo.Rpt_EFGRMI WHERE (RMIQty <> 0) order by ItemNme,unit,RMI"
            cn1.Execute(sql)
        End If
    End Sub

    ''' <summary>
    ''' Runs an insert on cn1 with two positional ADO parameters, appended in the order Series,
    ''' DocNo because ? placeholders bind by position, not by name.
    ''' </summary>
    Private Sub ExecuteForSeriesDocNo(ByVal query As String, ByVal series As String, ByVal docNo As String)
        Dim acmd As New ADODB.Command
        acmd.ActiveConnection = cn1
        acmd.CommandType = CommandTypeEnum.adCmdText
        acmd.CommandText = query
        ' The declared size is at least 1, so an empty value still gets a valid length.
        acmd.Parameters.Append(acmd.CreateParameter("Series", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(series.Length, 1), series))
        acmd.Parameters.Append(acmd.CreateParameter("DocNo", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(docNo.Length, 1), docNo))
        acmd.Execute()
    End Sub

    ''' <summary>
    ''' Builds the header texts, fills the work table, writes the column layout to R_Set1 and hands
    ''' both recordsets to the KS002 exporter chosen in ComboBox1.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Rechecks the Printing right on each click, so the report cannot run without it.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        End If
        Dim rs As New Recordset
        Dim rs1 As New Recordset
        hfqry = ""
        Dim Tdate, Fdate As String
        ' Formats each date as day, three-letter month and four-digit year for the header line.
        Tdate = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        Fdate = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")

        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp  "
        rs.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        t2 = "DATE : " & Fdate & " TO " & Tdate & ""
        ' GetMachineCode runs here, before the company check, and opens its own queries on cn.
        t4 = "EQP Name :- " & gridtxtmacnm.TextBox1.Text & " : " + GetMachineCode(gridtxtmacnm.TextBox1.Text)
        If rs.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        Else
            t1 = rs.Fields("CmpNme").Value
            rs.Close()
            t5 = "EQUIPMENT WISE FINISH GOODS RAW MATERIAL ITEM REPORT"
            fillitemlist1()
            ' f = 0 only when fillitemlist1 filled the table; at this point sql holds its report
            ' query, not the MstCmp query opened above.
            If f = 0 Then
                rs.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
                If rs.EOF Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    rs.Close()
                    Exit Sub
                Else
                    ' The layout is deleted and then looked up, so the read finds no row and the
                    ' five column definitions are reinserted on every run, in the display order
                    ' RMI No, RMItem, Unit, RMIQty, Data; R_Set1 is then read back by AutoNo.
                    cn1.Execute("Delete From R_Set1 where ReportName='EFGRMIRpt'")
                    sql = "select * from R_Set1 where ReportName='EFGRMIRpt'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader()

                    If dr.Read() Then
                    Else
                        Inst_RSet1("RMINo", "RMI No", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "EFGRMIRpt", "N", "")
                        Inst_RSet1("RMI", "RMItem", 35, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "EFGRMIRpt", "N", "")
                        Inst_RSet1("Unit", "Unit", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "EFGRMIRpt", "N", "")
                        Inst_RSet1("RMIQty", "RMIQty", 10, 1, "N", "R", 1, "0.00", "Unit", "ItemName", "", "", "Y", "", "", "EFGRMIRpt", "N", "")
                        Inst_RSet1("Data", "Data", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "EFGRMIRpt", "N", "")
                    End If
                End If
                sql = "select * from R_Set1 where ReportName='EFGRMIRpt' order By AutoNo"
                rs1.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
                If rs1.EOF Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    rs1.Close()
                    rs.Close()
                    Exit Sub
                End If
                ' Applies the column layout before any export, so this call must come after R_Set1
                ' is refilled.
                ks002Lib.Set_Repot_Format(rs1)

                iERepoFileName = "C:\temp1\2.html"
                ServerDate()
                ' WIN writes HTML and opens it in FrmBrowser, DOS writes text and starts dpnt.exe
                ' on it, and EXCEL exports directly; any other value exports nothing and only
                ' closes the recordsets.
                If Me.ComboBox1.Text = "WIN" Then
                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
                    FrmBrowser.PL = "L"
                    FrmBrowser.Show()
                ElseIf Me.ComboBox1.Text = "DOS" Then
                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                    System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
                ElseIf Me.ComboBox1.Text = "EXCEL" Then
                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
                End If
                rs.Close()
                rs1.Close()
            End If
        End If
    End Sub
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Enter in the equipment number box moves focus to the print button.
    ''' </summary>
    Private Sub gridtxtmacnm_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtmacnm.TKeyPress
        If e.KeyChar = ChrW(13) Then
            btnprint1.Focus()
        End If
    End Sub
End Class
End Namespace
