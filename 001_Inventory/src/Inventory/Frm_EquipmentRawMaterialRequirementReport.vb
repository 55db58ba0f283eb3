' Builds a raw-material requirement report for equipment, either for all open equipment or for one
' equipment number picked in the lookup grid. The load handler sets up the lookup query, the date
' pickers, the output type remembered in an INI file and the user's rights. When Print is pressed,
' fillitemlist1 empties and refills two tempdb tables from packing lines, bill-of-material lines,
' issues and inwards, then adds minimum quantity, stock and the latest GRN rate. It leaves a
' grouped SELECT in the shared sql variable, and btnprint1_Click opens that SELECT as the report
' recordset. The field f carries fillitemlist1's validation result back to the print handler, and
' the output goes to HTML, text or Excel depending on ComboBox1.
Imports System.Data.Sql
Imports System.Data.SqlClient
Namespace Inventory
Public Class Frm_EquipmentRawMaterialRequirementReport
    ''' <summary>
    ''' Report header texts handed to the export routines: t1 holds the company name, t3 the print
    ''' time, t4 the equipment line and t5 the title; t2 is passed through unchanged.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Extra WHERE clause holding the Series and DocNo of the chosen equipment, built in
    ''' fillitemlist1 and added only to the single-equipment inserts.
    ''' </summary>
    Dim hfqry As String = ""
    ''' <summary>
    ''' INI file that keeps the chosen output type between sessions, under the ERMRRpt_RPT_Type key.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    ''' <summary>
    ''' Set to 1 by fillitemlist1 when single-equipment mode has no code entered, and to 0
    ''' otherwise; btnprint1_Click builds output only when it is 0.
    ''' </summary>
    Dim f As Integer = 0
    ''' <summary>
    ''' Filled by Get_Right on load; its Printing flag decides whether the print button works.
    ''' </summary>
    Dim URights As URR

    ''' <summary>
    ''' Connects, centres the form and reads the server time before anything else, because
    ''' ServerDateTime is used below to set the to-date.
    ''' </summary>
    Private Sub Frm_EquipmentRawMaterialRequirmentReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        CenterForm(Me)
        Call ServerDate()

        ' The lookup lists only equipment of this branch that has a Series and DocNo, is marked
        ' 'C', has a nonzero EntNo and no end date, shown as Series-DocNo with its code and item
        ' name.
        gridtxtmacnm.DbQuery = "SELECT TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) AS EQPNo, TrnEQP.EQPNo AS EqpCode, MstItm.ItemNmE as EqpName  FROM TrnEQP INNER JOIN  MstItm ON TrnEQP.EQPNm = MstItm.CdItem  " & _
                             "WHERE TrnEQP.BranchNo='" & branchno.ToString & "' and (TrnEQP.Series IS NOT NULL) AND (TrnEQP.DocNo IS NOT NULL) AND (MstItm.Data = 'EQP') AND" & _
                             " TrnEQP.IsEDitDel='C' AND TrnEQP.ENTNO <> 0 AND (TrnEQP.EndDt IS NULL OR TrnEQP.EndDt = '') ORDER BY TrnEQP.Series, TrnEQP.DocNo"

        gridtxtmacnm.fieldnm = "Series+ '-' + LTRIM(STR( DocNo ))"
        gridtxtmacnm.TabNm = ("TrnEQP")
        gridtxtmacnm.CheckValue = True

        rbAllEqp.Checked = True

        ' Inside the financial period the to-date becomes today's server date; outside it both
        ' pickers show the period limits.
        If (Now >= fromdate And Now <= todate) Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If

        ' An empty or missing INI value falls back to WIN. Setting ComboBox1.Text fires
        ' ComboBox1_TextChanged, which writes the value straight back to the INI file.
        sValue = INIRead(sPath, "ERMRRpt_RPT_Type", "ERMRRpt RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else : ComboBox1.Text = sValue
        End If

        ' Rights are shown as letters in LblRight, for example Add, View and Print give "AVP".
        Get_Right(UserCode, MDIParent1.EquipmentRawMaterialRequirementReportToolStripMenuItem.Tag, branch, 1, URights)
        Dim l_accrights As String = ""
        If URights.Add = 1 Then l_accrights = l_accrights & "A"
        If URights.Edit = 1 Then l_accrights = l_accrights & "E"
        If URights.Del = 1 Then l_accrights = l_accrights & "D"
        If URights.Fshow = 1 Then l_accrights = l_accrights & "F"
        If URights.VEIW = 1 Then l_accrights = l_accrights & "V"
        If URights.Printing = 1 Then l_accrights = l_accrights & "P"

        LblRight.Text = l_accrights
        ' Any nonzero Printing flag enables printing; btnprint1_Click checks the same flag again
        ' before it does anything.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        MainMod.frmset(Me)
    End Sub

    ''' <summary>
    ''' Runs on every text change, so each keystroke or selection is saved at once; an empty box is
    ''' stored as WIN, so reading it back never gives an empty type.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "ERMRRpt_RPT_Type", "ERMRRpt RPT Type", "WIN")
        Else
            INIWrite(sPath, "ERMRRpt_RPT_Type", "ERMRRpt RPT Type", ComboBox1.Text)
        End If
    End Sub

    ''' <summary>
    ''' The parameter is not used for the lookup: the EntNo is found from the lookup text box, and
    ''' only then is macnm overwritten with it. If no EntNo row matches, macnm keeps the passed text
    ''' and the second query searches with that text as EntNo.
    ''' </summary>
    Private Function GetMachineName(ByVal macnm As String) As String
        Dim mac As String
        sql = "Select EntNo FROM TrnEQP WHERE (Branchno = '" & _
                  branchno.ToString & "') AND (Series + '-' + LTRIM(STR(DocNo)) = @EqpNo)"

        ' Closing and reopening the connection releases any reader still open on cn, because a new
        ' reader cannot be opened on a connection that already has one.
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EqpNo", gridtxtmacnm.TextBox1.Text)

        dr = cmd.ExecuteReader()

        If dr.Read() Then
            macnm = dr.GetValue(0)
        End If

        sql = "SELECT MstItm.ItemNmE FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE TrnEQP.EntNo = @EntNo"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", macnm.ToString)
        dr = cmd.ExecuteReader()

        ' When no item matches, the function returns the string "0" rather than a name.
        If dr.Read() Then
            mac = dr.GetString(0)
        Else
            mac = 0
        End If

        cn.Close()

        Return mac

    End Function

    ''' <summary>
    ''' Finds the EntNo from the lookup text in the same way as GetMachineName, then reads that
    ''' equipment's Qty. It returns "" when macnm is empty and "0" when no Qty row exists.
    ''' </summary>
    Private Function GetQty(ByVal macnm As String) As String
        Dim Qty As String
        sql = "Select EntNo FROM TrnEQP WHERE (Branchno = '" & _
                  branchno.ToString & "') AND (Series + '-' + LTRIM(STR(DocNo)) = @EqpNo)"

        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EqpNo", gridtxtmacnm.TextBox1.Text)

        dr = cmd.ExecuteReader()

        If dr.Read() Then
            macnm = dr.GetValue(0)
        End If

        sql = "SELECT Qty FROM TrnEQP WHERE EntNo = @EntNo"

        ' macnm is empty only when the caller passed an empty string and no EntNo row was found.
        If macnm <> "" Then

            sql = "SELECT Qty FROM TrnEQP WHERE EntNo = @EntNo"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@EntNo", macnm.ToString)
            dr = cmd.ExecuteReader()

            If dr.Read() Then
                ' Qty is read as a Double and turned into a String on assignment, so 2 becomes
                ' "2".
                Qty = dr.GetDouble(0)
            Else
                Qty = 0
            End If

            cn.Close()
        Else
            Qty = ""
        End If

        Return Qty

    End Function

    ''' <summary>
    ''' Each key press in the lookup grid copies the current row's EqpNo, EqpCode and EqpName into
    ''' lbleqpnm, joined by single spaces. The row-count check keeps CurrentRow from being read on
    ''' an empty grid.
    ''' </summary>
    Private Sub gridtxtmacnm_DGVKeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridtxtmacnm.DGVKeyUp
        If gridtxtmacnm.DataGridView1.RowCount > 0 Then
            lbleqpnm.Text = NullStr(gridtxtmacnm.DataGridView1("EqpNo", gridtxtmacnm.DataGridView1.CurrentRow.Index).Value) & " " & NullStr(gridtxtmacnm.DataGridView1("EqpCode", gridtxtmacnm.DataGridView1.CurrentRow.Index).Value) & " " & NullStr(gridtxtmacnm.DataGridView1("EqpName", gridtxtmacnm.DataGridView1.CurrentRow.Index).Value)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds both report tables from scratch each time. Rpt_EQP_RMRequirement collects rows for
    ''' all equipment, and Rpt_ONEEQP_RMRequirement gets the chosen equipment's plan rows plus a
    ''' copy of the whole EQP table. It ends with sql holding the SELECT that the print handler will
    ''' open.
    ''' </summary>
    Private Sub fillitemlist1()
        Dim noskuitem As Integer = 0
        Dim QtyArr() As Double
        ' Before the ReDim, autonoarr takes indexes 1 to 100. itemnm starts at 100 and is
        ' enlarged as equipment rows are read.
        Dim itemnm(100) As String
        Dim autono1() As String
        Dim i As Integer
        Dim hfmac As String
        Dim autonoarr(100) As String
        Dim al As Integer = 1
        Dim ar As Integer = 1

        ' Stops early with f = 1 when a single equipment is asked for without a code; the tables
        ' are not cleared in that case.
        If rbEqpcode.Checked = True Then
            If gridtxtmacnm.TextBox1.Text = "" Then
                MsgBox("Please Enter The Equipment Code !!", 0, MsgTitle)
                gridtxtmacnm.TextBox1.Focus()
                f = 1
                Exit Sub
            Else
                f = 0
            End If
        Else
            f = 0
        End If

        ' Both temp tables are cleared through cn1 before any insert, so rows from an earlier run
        ' never mix into this one.
        sql = "Delete from TempDB.dbo.Rpt_EQP_RMRequirement"
        cn1.Execute(sql)

        sql = "Delete from TempDB.dbo.Rpt_ONEEQP_RMRequirement"
        cn1.Execute(sql)

        ReDim QtyArr(50)
        al = 1
        ar = 1
        hfmac = ""

        ' In single-equipment mode this looks up the EntNo for the typed Series-DocNo, then
        ' prepares a query for that equipment row. If the code matches nothing, hfmac stays "" and
        ' the prepared query returns no rows.
        Dim eqpNoParam As Boolean = False
        If rbEqpcode.Checked = True Then
            If gridtxtmacnm.TextBox1.Text <> "" Then


                sql = "Select EntNo FROM TrnEQP WHERE (Branchno = '" & _
                       branchno.ToString & "') AND (Series + '-' + LTRIM(STR(DocNo)) = @EqpNo)"

                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@EqpNo", gridtxtmacnm.TextBox1.Text)

                dr = cmd.ExecuteReader()

                If dr.Read() Then
                    hfmac = dr.GetValue(0)
                End If

                sql = "SELECT TrnEQP.Qty, TrnEQP.EQPNo, TrnEQP.Series,TrnEQP.DocNo FROM TrnEQP " & _
                       "INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem " & _
                       "WHERE trnEQP.entno='" & Replace(hfmac, "'", "''") & "'"


            End If
        End If

        ' When the single-equipment branch is skipped, sql still holds the last delete statement.
        ' That statement returns no rows, so ar stays 1 and the hfqry loop below does not run.
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)

        dr = cmd.ExecuteReader()
        Do While dr.Read()
            ' DocNo is read with GetInt64, so this depends on DocNo coming back as a 64-bit
            ' integer; each entry looks like Series-DocNo.
            autonoarr(ar) = dr.GetString(2) & "-" & dr.GetInt64(3).ToString
            ar = ar + 1
        Loop
        cn.Close()

        ' Reads every equipment row, with no branch or end-date filter, to get the list of
        ' equipment numbers that the inward insert is run for.
        sql = "SELECT TrnEQP.Qty, TrnEQP.EQPNo, TrnEQP.Series,TrnEQP.DocNo FROM TrnEQP " & _
              "INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem "
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)

        dr = cmd.ExecuteReader()
        Do While dr.Read()
            ' Doubles the capacity when it runs out: with UBound 100, reaching al = 101 resizes
            ' the array to 202.
            If al > UBound(itemnm) Then ReDim Preserve itemnm(al * 2)
            itemnm(al) = dr.GetString(2) & "-" & dr.GetInt64(3).ToString
            al = al + 1
        Loop
        cn.Close()

        ' After the loop al is one more than the row count, so this resize leaves one spare slot.
        ' For example, 3 rows give al = 4, so itemnm runs from 0 to 4 and Length is 5.
        ReDim Preserve QtyArr(al)
        ReDim Preserve itemnm(al)
        ' Each pass checks only the last slot, index al, so just that trailing entry is turned
        ' from Nothing into "".
        For i = 1 To al
            If itemnm(al) = Nothing Then itemnm(al) = ""

        Next

        ReDim Preserve autonoarr(ar)
        For i = 1 To ar
            If autonoarr(ar) = Nothing Then autonoarr(ar) = ""

        Next
        ' Builds hfqry from each autonoarr entry, and the last entry read is the one kept. When
        ' the lookup text is empty, hfqry is reset to "".
        For i = 1 To ar - 1
            If rbEqpcode.Checked = True Then
                If gridtxtmacnm.TextBox1.Text <> "" Then
                    ' Index 1 is taken as DocNo, so the split gives the right parts only when
                    ' Series itself has no hyphen.
                    autono1 = autonoarr(i).Split("-")
                    hfqry = " AND TrnEQP.Series = '" & Replace(autono1(0).ToString, "'", "''") & "' AND TrnEQP.DocNo = '" & Replace(autono1(1).ToString, "'", "''") & "'"

                Else
                    hfqry = ""
                End If
            End If

        Next


        ' These single-equipment rows go into the ONEEQP table's PlanQty column, limited by hfqry
        ' to the chosen Series and DocNo.
        If rbEqpcode.Checked = True Then
            If gridtxtmacnm.TextBox1.Text <> "" Then

                ' Packing lines marked YESORNO = 'NO' are expanded through MstFGIL into their raw
                ' materials. The planned quantity is the BOM quantity times the line's UQty, so a
                ' BOM quantity of 2.5 with UQty 4 gives 10.
                sql = "Insert Into TempDB.dbo.Rpt_ONEEQP_RMRequirement(EntNo,EQPNM,PartNo,ItemNmE,Uqty,RMINo,RMI,Unit,PlanQty,Data,Remarks,Type)" & _
                      "SELECT TrnEQPL.EntNo, MstItm_1.ItemNmE AS EQPNM, TrnEQPL.PartNo, MstItm_2.ItemNmE, TrnEQPL.UQty AS Qty, MstItm_3.ItemNo AS RMINo, " & _
                      "MstItm_3.ItemNmE AS RMIName, MstGen.Name AS UNIT, MstFGIL.Qty * TrnEQPL.UQty AS RMIQTY, 'RMI' AS Data, TrnEQP.Remarks,'RMI' as Type " & _
                      "FROM MstItm MstItm_3 INNER JOIN MstFGIL ON MstItm_3.CdItem = MstFGIL.CdItem INNER JOIN MstItm MstItm_4 INNER JOIN TrnEQPL " & _
                      "ON MstItm_4.CdItem = TrnEQPL.ItemCode INNER JOIN TrnEQP ON TrnEQPL.EntNo = TrnEQP.EntNo INNER JOIN MstItm MstItm_1 ON " & _
                      "TrnEQP.EQPNm = MstItm_1.CdItem INNER JOIN MstItm MstItm_2 ON TrnEQPL.PartNo = MstItm_2.ItemNo ON MstFGIL.FGICode = TrnEQPL.ItemCode " & _
                      "INNER JOIN MstGen ON MstItm_3.PurchaseUnit = MstGen.MstID WHERE TrnEQPL.Data = 'PAK'  AND TrnEQPL.YESORNO = 'NO' AND MstGen.MstName = 'UNIT'" & hfqry & _
                      " AND (TrnEQP.EndDt IS NULL OR TrnEQP.EndDt = '') ORDER BY TrnEQPL.AutoNo"
                cn1.Execute(sql)

                ' Packing lines marked YESORNO = 'YES' are taken as raw materials themselves, with
                ' UQty used directly as the planned quantity.
                sql = "Insert Into TempDB.dbo.Rpt_ONEEQP_RMRequirement(EntNo,EQPNM,PartNo,ItemNmE,Uqty,RMINo,RMI,Unit,PlanQty,Data,Remarks,Type)" & _
                                     "SELECT TrnEQPL.EntNo, MstItm_1.ItemNmE AS EQPNM, TrnEQPL.PartNo, MstItm.ItemNmE, TrnEQPL.UQty, MstItm.ItemNo AS RMINo, MstItm.ItemNmE AS RMI, " & _
                                     "MstGen.Name AS UNIT, TrnEQPL.UQty AS RMIQTY, 'PAK' AS data, TrnEQP.Remarks, 'RMI' AS Type " & _
                                     "FROM TrnEQPL INNER JOIN MstItm ON TrnEQPL.ItemCode = MstItm.CdItem INNER JOIN TrnEQP ON TrnEQPL.EntNo = TrnEQP.EntNo " & _
                                     "INNER JOIN MstItm MstItm_1 ON TrnEQP.EQPNm = MstItm_1.CdItem INNER JOIN MstGen ON MstItm.PurchaseUnit = MstGen.MstID " & _
                                     "WHERE TrnEQPL.Data = 'PAK'  AND TrnEQPL.YESORNO = 'YES' AND MstGen.MstName = 'UNIT' " & hfqry & _
                                     " AND (TrnEQP.EndDt IS NULL OR TrnEQP.EndDt = '') ORDER BY TrnEQPL.AutoNo"
                cn1.Execute(sql)
            End If
        End If

        ' Does the same BOM expansion as above, but for every open equipment and into ReqQty, with
        ' no hfqry filter.
        sql = "Insert Into TempDB.dbo.Rpt_EQP_RMRequirement(EntNo,EQPNM,PartNo,ItemNmE,Uqty,RMINo,RMI,Unit,ReqQty,Data,Remarks,Type)" & _
              "SELECT TrnEQPL.EntNo, MstItm_1.ItemNmE AS EQPNM, TrnEQPL.PartNo, MstItm_2.ItemNmE, TrnEQPL.UQty AS Qty, MstItm_3.ItemNo AS RMINo, " & _
              "MstItm_3.ItemNmE AS RMIName, MstGen.Name AS UNIT, MstFGIL.Qty * TrnEQPL.UQty AS RMIQTY, 'RMI' AS Data, TrnEQP.Remarks,'RMI' as Type " & _
              "FROM MstItm MstItm_3 INNER JOIN MstFGIL ON MstItm_3.CdItem = MstFGIL.CdItem INNER JOIN MstItm MstItm_4 INNER JOIN TrnEQPL " & _
              "ON MstItm_4.CdItem = TrnEQPL.ItemCode INNER JOIN TrnEQP ON TrnEQPL.EntNo = TrnEQP.EntNo INNER JOIN MstItm MstItm_1 ON " & _
              "TrnEQP.EQPNm = MstItm_1.CdItem INNER JOIN MstItm MstItm_2 ON TrnEQPL.PartNo = MstItm_2.ItemNo ON MstFGIL.FGICode = TrnEQPL.ItemCode " & _
              "INNER JOIN MstGen ON MstItm_3.PurchaseUnit = MstGen.MstID WHERE TrnEQPL.Data = 'PAK'  AND TrnEQPL.YESORNO = 'NO' AND MstGen.MstName = 'UNIT'" & _
              " AND (TrnEQP.EndDt IS NULL OR TrnEQP.EndDt = '') ORDER BY TrnEQPL.AutoNo"
        cn1.Execute(sql)

        ' Adds issue rows for this branch's 'C' or 'P' issues. An issue is matched to equipment
        ' through MachineId = Series-DocNo, and quantity and amount come from the sub-issue lines.
        sql = "Insert Into TempDB.dbo.Rpt_EQP_RMRequirement(EntNo,EQPNM,RMINo,RMI,Unit,IssQty,IssAmt,Data,Remarks,Type)" & _
                             "SELECT TrnEQP.EntNo, MstItm_1.ItemNmE AS EQPNM, MstItm.ItemNo AS RMINo, MstItm.ItemNmE AS RMIName, MstGen.Name AS UNIT,  " & _
                             "SUM(TrnSubIssueL.Issue) AS IssQty, SUM(TrnSubIssueL.Issue * TrnSubIssueL.Rate) AS Amt, 'ISS' AS Data, TrnEQP.Remarks, 'RMI' AS Type " & _
                                    " FROM TrnIssueL" & _
                             " INNER JOIN TrnIssue ON TrnIssueL.EntNo = TrnIssue.EntNo INNER JOIN MstItm ON TrnIssueL.CdItem = MstItm.CdItem INNER JOIN TrnEQP ON" & _
                             " TrnIssue.MachineId = TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) INNER JOIN MstItm MstItm_1 ON TrnEQP.EQPNm = MstItm_1.CdItem INNER" & _
                             " JOIN MstGen ON MstItm.PurchaseUnit = MstGen.MstID INNER JOIN TrnSubIssueL ON TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnIssueL.CdItem" & _
                             " = TrnSubIssueL.CdItem WHERE MstGen.MstName = 'UNIT' AND" & _
                             " (TrnIssue.IsEditDel = 'C' Or TrnIssue.IsEditDel = 'P') " & _
                             " AND TrnIssue.Branchno = '" & branchno.ToString & "' AND (TrnEQP.EndDt IS NULL OR TrnEQP.EndDt = '')"

        ' TrnIssueL.AutoNo is part of the GROUP BY, so the sums stay per issue line instead of
        ' being added across lines of the same item.
        sql = sql & " GROUP BY TrnEQP.EntNo, MstItm_1.ItemNmE, MstItm.ItemNo, MstItm.ItemNmE, MstGen.Name, TrnEQP.Remarks, TrnIssueL.AutoNo ORDER BY TrnIssueL.AutoNo"
        cn1.Execute(sql)

        ' Runs one insert per equipment number. With 3 equipment rows, Length is 5, so al goes
        ' from 1 to 3 and skips the spare slot. Inward quantities are expanded through MstFGIL,
        ' just as the packing lines are.
        For al = 1 To itemnm.Length - 2
            sql = "Insert Into TempDB.dbo.Rpt_EQP_RMRequirement(EntNo,EQPNM,PartNo,ItemNmE,Uqty,RMINo,RMI,Unit,InwQty,Data,Remarks,Type)" & _
                      "SELECT TrnEQP.EntNo, MstItm.ItemNmE AS EQPNM, MstItm_1.ItemNo, MstItm_1.ItemNmE, TrnFGIInwardL.InwQty, MstItm_2.ItemNo AS RMINO, " & _
                      "MstItm_2.ItemNmE AS RMIName, MstGen.Name AS UNIT, MstFGIL.Qty * TrnFGIInwardL.InwQty AS INWQTY, 'INW' AS Data, TrnEQP.Remarks, 'RMI' AS Type" & _
                      " FROM TrnFGIInward INNER JOIN TrnFGIInwardL ON TrnFGIInward.Entno = TrnFGIInwardL.EntNo INNER JOIN TrnEQP INNER JOIN MstItm" & _
                      " ON TrnEQP.EQPNm = MstItm.CdItem ON TrnFGIInward.EQPNo = TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) INNER JOIN MstItm MstItm_1 ON TrnFGIInwardL.CdItem = " & _
                        "MstItm_1.CdItem INNER JOIN MstFGIL ON TrnFGIInwardL.CdItem = MstFGIL.FGICode INNER JOIN MstItm MstItm_2 ON MstFGIL.CdItem = MstItm_2.CdItem " & _
                        "INNER JOIN MstGen ON MstItm_2.PurchaseUnit = MstGen.MstID WHERE TrnFGIInward.IsEditDel = 'C' and TrnFGIInward.EQPNo='" & Replace(itemnm(al).ToString, "'", "''") & "' AND MstGen.MstName = 'UNIT' " & _
                        " AND (TrnEQP.EndDt IS NULL OR TrnEQP.EndDt = '')" & _
                        " ORDER BY TrnFGIInwardL.AutoNo"
            cn1.Execute(sql)
        Next al


        ' Adds the YESORNO = 'YES' packing lines for every equipment, with UQty as ReqQty, so the
        ' all-equipment table holds both kinds of packing line.
        sql = "Insert Into TempDB.dbo.Rpt_EQP_RMRequirement(EntNo,EQPNM,PartNo,ItemNmE,Uqty,RMINo,RMI,Unit,ReqQty,Data,Remarks,Type)" & _
                                     "SELECT TrnEQPL.EntNo, MstItm_1.ItemNmE AS EQPNM, TrnEQPL.PartNo, MstItm.ItemNmE, TrnEQPL.UQty, MstItm.ItemNo AS RMINo, MstItm.ItemNmE AS RMI, " & _
                                     "MstGen.Name AS UNIT, TrnEQPL.UQty AS RMIQTY, 'PAK' AS data, TrnEQP.Remarks, 'RMI' AS Type " & _
                                     "FROM TrnEQPL INNER JOIN MstItm ON TrnEQPL.ItemCode = MstItm.CdItem INNER JOIN TrnEQP ON TrnEQPL.EntNo = TrnEQP.EntNo " & _
                                     "INNER JOIN MstItm MstItm_1 ON TrnEQP.EQPNm = MstItm_1.CdItem INNER JOIN MstGen ON MstItm.PurchaseUnit = MstGen.MstID " & _
                                     "WHERE TrnEQPL.Data = 'PAK'  AND TrnEQPL.YESORNO = 'YES' AND MstGen.MstName = 'UNIT' " & _
                                     " AND (TrnEQP.EndDt IS NULL OR TrnEQP.EndDt = '')" & _
                                      " ORDER BY TrnEQPL.AutoNo"
        cn1.Execute(sql)

        ' Nulls are replaced before the grouping SELECT, because SUM and the RequiredQty
        ' arithmetic would otherwise carry NULLs into the output columns.
        sql = "Update TempDB.dbo.Rpt_EQP_RMRequirement set Remarks='.' where Remarks is null or remarks =''"
        cn1.Execute(sql)

        sql = "Update TempDB.dbo.Rpt_EQP_RMRequirement set ReqQty=0 where ReqQty is null "
        cn1.Execute(sql)

        sql = "Update TempDB.dbo.Rpt_EQP_RMRequirement set issqty=0 where issqty is null "
        cn1.Execute(sql)

        sql = "Update TempDB.dbo.Rpt_EQP_RMRequirement set InwQty=0 where InwQty is null"
        cn1.Execute(sql)

        sql = "Update TempDB.dbo.Rpt_EQP_RMRequirement set IssAmt=0 where IssAmt is null"
        cn1.Execute(sql)

        ' MinQty and Stock come from MstItm, matched by item number. Rows whose RMINo has no
        ' MstItm match keep whatever value they already had.
        sql = "UPDATE tempdb.dbo.Rpt_EQP_RMRequirement " & _
              "SET tempdb.dbo.Rpt_EQP_RMRequirement.MinQty = MstItm.MinQty, tempdb.dbo.Rpt_EQP_RMRequirement.Stock = MstItm.PurUnitStock " & _
              "FROM tempdb.dbo.Rpt_EQP_RMRequirement, MstItm " & _
              "WHERE" & _
              " tempdb.dbo.Rpt_EQP_RMRequirement.RMINo = MstItm.ItemNo"
        cn1.Execute(sql)


        ' Sets one GRN rate per distinct raw-material name. The reader on cn stays open while the
        ' updates run on cn1, so the two connections must stay separate.
        sql = "SELECT DISTINCT RMI FROM tempdb.dbo.Rpt_EQP_RMRequirement"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader()

        Do While dr.Read()
            ' Takes the NewRate of the newest GRN by UserDt whose GRN, inspection and MIN lines
            ' are all 'C'. The match is by item name, so items that share a name also share a
            ' rate, and with no match the rate becomes NULL.
            sql = "UPDATE tempdb.dbo.Rpt_EQP_RMRequirement SET GRNRate = (SELECT TOP 1 TrnMINL.NewRate FROM TrnGRNL INNER JOIN TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem INNER JOIN tempdb.dbo.Rpt_EQP_RMRequirement ON MstItm.ItemNmE = tempdb.dbo.Rpt_EQP_RMRequirement.RMI INNER JOIN " & _
                  " TrnInspection ON TrnMINL.EntNo = TrnInspection.MinEntNo ON TrnGRNL.ICENTNo = TrnInspection.EntNo INNER JOIN TrnGRN ON TrnGRNL.EntNo = TrnGRN.EntNo WHERE TrnGRN.IsEditDel = 'C' and TrnInspection.IsEditDel='C' AND TrnMINL.IsEditDel = 'C' AND tempdb.dbo.Rpt_EQP_RMRequirement.RMI = '" & Replace(dr.GetString(0), "'", "''") & "' ORDER BY tempdb.dbo.Rpt_EQP_RMRequirement.RMI, TrnGRN.UserDt DESC) WHERE RMI = '" & Replace(dr.GetString(0), "'", "''") & "'"
            cn1.Execute(sql)

        Loop

        ' The radio buttons decide which grouped SELECT is left in sql for the print handler.
        If rbAllEqp.Checked = True Then

            ' RequiredQty is the summed ReqQty minus Stock plus MinQty, floored at 0. For example,
            ' 120 - 50 + 10 gives 80, and at a rate of 2.456 (rounded to 2.46) Amt is 196.8. With
            ' Stock at 200 the result is negative, so RequiredQty and Amt are both 0.
            sql = "SELECT Type, RMINo, RMI, Unit, SUM(ReqQty) AS ReqQty, SUM(IssQty) AS IssQty, SUM(IssAmt) AS IssAmt, SUM(InwQty) AS InwQty, MinQty, Stock, " & _
                         " RequiredQty = CASE WHEN ((SUM(ReqQty) - Stock) + MinQty) > 0 THEN ((SUM(ReqQty) - Stock) + MinQty) ELSE 0 END," & _
                         " GRNRate = CASE WHEN GRNRate > 0 THEN Round(GRNRate,2) ELSE 0 END, " & _
                         " Amt = CASE WHEN ((SUM(ReqQty) - Stock) + MinQty) > 0 AND" & _
                         " GRNRate > 0 THEN (((SUM(ReqQty) - Stock) + MinQty) * Round(GRNRate,2)) ELSE 0 END" & _
                         " FROM tempdb.dbo.Rpt_EQP_RMRequirement GROUP BY Type, RMINo, RMI, Unit, MinQty, Stock, GrnRate ORDER BY Unit, Type, RMINo, RMI"


        ElseIf rbEqpcode.Checked = True Then
            ' Copies every all-equipment row into the single-equipment table. These copies have a
            ' NULL PlanQty, so SUM(PlanQty) below counts only the chosen equipment's plan rows.
            sql = "Insert Into TempDB.dbo.Rpt_ONEEQP_RMRequirement(EntNo,EQPNM,PartNo,ItemNmE,Uqty,RMINo,RMI,Unit,ReqQty, IssQty, IssAmt, InwQty,Data,Remarks,Type,MinQty,Stock,GRNRate)" & _
                  "SELECT EntNo, EQPNM, PartNo, ItemNmE, Uqty, RMINo, RMI, Unit, ReqQty, IssQty, IssAmt, InwQty, Data, Remarks, Type, MinQty, Stock, GRNRate FROM tempdb.dbo.Rpt_EQP_RMRequirement"
            cn1.Execute(sql)

            ' The nulls are zeroed before the MstItm update, so rows with no matching item keep 0
            ' for MinQty and Stock.
            sql = "Update TempDB.dbo.Rpt_ONEEQP_RMRequirement set minQty=0 where MinQty is null"
            cn1.Execute(sql)

            sql = "Update TempDB.dbo.Rpt_ONEEQP_RMRequirement set Stock=0 where Stock is null"
            cn1.Execute(sql)

            sql = "Update TempDB.dbo.Rpt_ONEEQP_RMRequirement set GrnRate=0 where GrnRate is null"
            cn1.Execute(sql)

            sql = "UPDATE tempdb.dbo.Rpt_ONEEQP_RMRequirement " & _
                  "SET tempdb.dbo.Rpt_ONEEQP_RMRequirement.MinQty = MstItm.MinQty, tempdb.dbo.Rpt_ONEEQP_RMRequirement.Stock = MstItm.PurUnitStock " & _
                  "FROM tempdb.dbo.Rpt_ONEEQP_RMRequirement, MstItm " & _
                  "WHERE tempdb.dbo.Rpt_ONEEQP_RMRequirement.RMINo = MstItm.ItemNo"
            cn1.Execute(sql)


            ' Repeats the GRN rate lookup for the single-equipment table, with the same name-based
            ' matching.
            sql = "SELECT DISTINCT RMI FROM tempdb.dbo.Rpt_ONEEQP_RMRequirement"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            dr = cmd.ExecuteReader()
            Do While dr.Read()

                sql = "UPDATE tempdb.dbo.Rpt_ONEEQP_RMRequirement SET GRNRate = (SELECT TOP 1 TrnMINL.NewRate FROM TrnGRNL INNER JOIN TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem INNER JOIN tempdb.dbo.Rpt_ONEEQP_RMRequirement ON MstItm.ItemNmE = tempdb.dbo.Rpt_ONEEQP_RMRequirement.RMI INNER JOIN " & _
                      " TrnInspection ON TrnMINL.EntNo = TrnInspection.MinEntNo ON TrnGRNL.ICENTNo = TrnInspection.EntNo INNER JOIN TrnGRN ON TrnGRNL.EntNo = TrnGRN.EntNo WHERE TrnGRN.IsEditDel = 'C' AND TrnMINL.IsEditDel = 'C' and TrnInspection.IsEditDel='C' AND tempdb.dbo.Rpt_ONEEQP_RMRequirement.RMI = '" & Replace(dr.GetString(0), "'", "''") & "' ORDER BY tempdb.dbo.Rpt_ONEEQP_RMRequirement.RMI, TrnGRN.UserDt DESC) WHERE RMI = '" & Replace(dr.GetString(0), "'", "''") & "'"
                cn1.Execute(sql)

            Loop

            ' The output column PlanQty is the summed ReqQty over all equipment, and ReqQty is the
            ' summed PlanQty of the chosen equipment, which is the figure RequiredQty uses. If an
            ' item has only NULL PlanQty, the sum is NULL, the CASE test fails, and RequiredQty
            ' and Amt come out 0.
            sql = "SELECT Type, RMINo, RMI, Unit, SUM(ReqQty) AS PlanQty, SUM(IssQty) AS PlanIssQty, SUM(PlanQty) AS ReqQty, SUM(IssAmt) AS IssAmt, SUM(InwQty) " & _
                     " AS InwQty, MinQty, Stock, RequiredQty = CASE WHEN ((SUM(PlanQty) - Stock) + MinQty) > 0 THEN ((SUM(PlanQty) - Stock) + MinQty) ELSE 0 END, " & _
                     " GRNRate = CASE WHEN GRNRate > 0 THEN Round(GRNRate, 2) ELSE 0 END," & _
                     " Amt = CASE WHEN ((SUM(PlanQty) - Stock) + MinQty) > 0 AND " & _
                     " GRNRate > 0 THEN (((SUM(PlanQty) - Stock) + MinQty) * round(GRNRate, 2)) ELSE 0 END" & _
                     " FROM tempdb.dbo.Rpt_ONEEQP_RMRequirement GROUP BY Type, RMINo, RMI, Unit, MinQty, Stock, GrnRate ORDER BY Unit,Type, RMINo, RMI "
        End If

        ' The final SELECT is run here and its result is discarded. What matters is that sql keeps
        ' this text, because btnprint1_Click opens it again as the report recordset.
        cn1.Execute(sql)

    End Sub

    ''' <summary>
    ''' The rights check is repeated here, so a click cannot produce output when Printing is 0.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then Exit Sub

        Dim RSet As New ADODB.Recordset
        Dim RSet1 As New ADODB.Recordset
        Dim hfstr1 As String
        Dim hfstr As String
        hfqry = ""


        hfstr = Microsoft.VisualBasic.Compatibility.VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        hfstr1 = Microsoft.VisualBasic.Compatibility.VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")


        ' The company name for the header comes from the first MstCmp row. With no company row the
        ' handler stops before any report tables are touched.
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp  "
        RSet.Open(sql, cn1, 1, 1)
        If Not RSet.EOF Then t1 = RSet.Fields("CmpNme").Value

        ' The header line shows the typed code, its name from GetMachineName and its set quantity
        ' from GetQty; it stays empty in all-equipment mode.
        If gridtxtmacnm.TextBox1.Text <> "" Then
            t4 = "EQP Name :- " & gridtxtmacnm.TextBox1.Text & "  -  " & GetMachineName(gridtxtmacnm.TextBox1.Text) & "   Qty (Set) :- " & GetQty(gridtxtmacnm.TextBox1.Text)
        Else
            t4 = ""
        End If

        If RSet.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            RSet.Close()
            Exit Sub
        End If
        RSet.Close()

        ' fillitemlist1 sets f and leaves the final SELECT in sql, and both are needed just below.
        Call fillitemlist1()

        If f = 0 Then

            ' Reopens the grouped SELECT that fillitemlist1 left in sql.
            RSet.Open(sql, cn1, 1, 1)
            If RSet.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                RSet.Close()
                Exit Sub
            End If
            ' Removes this report's column layout so it can be rebuilt for the current mode,
            ' because the two modes output different columns.
            cn1.Execute("Delete From R_Set1 where ReportName='ERMRRpt'")

            If rbAllEqp.Checked = True Then
                t5 = "EQUIPMENT RAW MATERIAL REQUIREMENT REPORT"

                sql = "select * from R_Set1 where ReportName='ERMRRpt'"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                dr = cmd.ExecuteReader()
                ' After the delete above, this read normally finds no rows, so the layout is
                ' inserted again. The field names must match the column aliases of the
                ' all-equipment SELECT.
                If dr.Read Then
                Else

                    Call Inst_RSet1("RMINo", "Part No", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("RMI", "Item Name", 35, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("Unit", "Unit", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("ReqQty", "Req.Qty", 10, 1, "N", "R", 1, "0.00", "Unit", "", "Unit", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("IssQty", "Iss.Qty", 10, 1, "N", "R", 1, "0.00", "Unit", "", "Unit", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("MinQty", "MinQty", 10, 1, "N", "R", 1, "0.00", "Unit", "", "Unit", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("Stock", "Stock", 10, 1, "N", "R", 1, "0.00", "Unit", "", "Unit", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("RequiredQty", "RequireQty", 10, 1, "N", "R", 1, "0.00", "Unit", "", "Unit", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("GRNRate", "Rate", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("Amt", "Amount", 10, 1, "N", "R", 1, "0.00", "Unit", "", "Unit", "", "N", "", "", "ERMRRpt", "N", "")
                End If
            Else
                t5 = "EQUIPMENT RAW MATERIAL REQUIREMENT REPORT"

                sql = "select * from R_Set1 where ReportName='ERMRRpt'"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                dr = cmd.ExecuteReader()
                If dr.Read Then
                Else

                    ' This layout lists PlanQty, PlanIssQty and ReqQty, matching the aliases of
                    ' the single-equipment SELECT.
                    Call Inst_RSet1("RMINo", "Part No", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("RMI", "Item Name", 35, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("Unit", "Unit", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("PlanQty", "Plan Qty", 10, 1, "N", "R", 1, "0.00", "Unit", "", "Unit", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("PlanIssQty", "PlanIssQty", 10, 1, "N", "R", 1, "0.00", "Unit", "", "Unit", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("ReqQty", "Req.Qty", 10, 1, "N", "R", 1, "0.00", "Unit", "", "Unit", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("MinQty", "MinQty", 10, 1, "N", "R", 1, "0.00", "Unit", "", "Unit", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("Stock", "Stock", 10, 1, "N", "R", 1, "0.00", "Unit", "", "Unit", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("RequiredQty", "RequireQty", 10, 1, "N", "R", 1, "0.00", "Unit", "", "Unit", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("GRNRate", "Rate", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "ERMRRpt", "N", "")
                    Call Inst_RSet1("Amt", "Amount", 10, 1, "N", "R", 1, "0.00", "Unit", "", "Unit", "", "N", "", "", "ERMRRpt", "N", "")

                End If
            End If


            ' Layout rows are read in AutoNo order, which is the order Inst_RSet1 inserted them,
            ' so the columns print in that order.
            sql = "select * from R_Set1 where ReportName='ERMRRpt' order By AutoNo"
            RSet1.Open(sql, cn1, 1, 1)
            If RSet1.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                RSet1.Close()
                RSet.Close()
                Exit Sub
            End If
            ' The layout is loaded before any export call, and the HTML export writes to the same
            ' fixed file path.
            ks002Lib.Set_Repot_Format(RSet1)
            iERepoFileName = "C:\temp1\2.html"


            ServerDate()

            ' WIN writes an HTML file and shows it in FrmBrowser in landscape. Any value other
            ' than WIN, DOS or EXCEL produces no output.
            If ComboBox1.Text = "WIN" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.HTML_Export(RSet, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
                FrmBrowser.PL = "L"
                FrmBrowser.Show()
            ElseIf ComboBox1.Text = "DOS" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Text_Rpt(RSet, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
            ElseIf ComboBox1.Text = "EXCEL" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Excel_Export(RSet, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
            End If

            RSet.Close()
            RSet1.Close()
        End If

    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub Frm_EquipmentRawMaterialRequirementReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub
    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    ''' <summary>
    ''' Turning single-equipment mode off clears the typed code and calls gridvis, so an old code
    ''' cannot filter the next run.
    ''' </summary>
    Private Sub rbEqpcode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbEqpcode.CheckedChanged
        If rbEqpcode.Checked = True Then
            gridtxtmacnm.Enabled = True
            gridtxtmacnm.TextBox1.Focus()
        Else
            gridtxtmacnm.Enabled = False
            gridtxtmacnm.TextBox1.Text = ""
            gridtxtmacnm.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter in the lookup box moves focus to Print, so the user can pick a code and print
    ''' from the keyboard.
    ''' </summary>
    Private Sub gridtxtmacnm_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtmacnm.TKeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            btnprint1.Focus()
        End If
    End Sub
End Class
End Namespace
