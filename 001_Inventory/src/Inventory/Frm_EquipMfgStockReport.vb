' Builds an equipment stock statement for a date range from TrnEQP and TrnSale and sends it to a
' browser page, a text printout or Excel. On load the form fills the date pickers, restores the
' saved output type from an INI file and applies the user's rights. The print button runs
' CatchItem, which copies committed TrnEQP rows into a per-user tempdb table, and then
' itm_Sto_Stmt, which fills opening, manufactured and sold quantities in that table, groups it by
' equipment number and exports it. The export's column layout is written to R_Set1 under report
' name SWIR and read back for the formatter. The temp table name depends only on UserCode, so the
' two routines must run in that order, and the table is dropped after an export.
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Public Class Frm_EquipMfgStockReport
    ''' <summary>
    ''' t1, t2, t3 and t5 carry the heading lines passed to every export: company name, date range,
    ''' print time and report title, all set inside itm_Sto_Stmt.
    ''' </summary>
    Dim t1 As String
    Dim t2 As String
    Dim t3 As String
    Dim t4 As String
    Dim t5 As String
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' sPath is the INI file from which Load reads the output type and to which
    ''' ComboBox1_TextChanged writes it back.
    ''' </summary>
    Dim hfqry As String, sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    ''' <summary>
    ''' Filled by Get_Right during Load; the print button reads its Printing flag again before doing
    ''' any work.
    ''' </summary>
    Dim URights As URR

    ''' <summary>
    ''' Prepares the machine lookup, the default dates, the remembered output type and the rights
    ''' label before the user can print.
    ''' </summary>
    Private Sub Frm_McnMfgItmStockReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ServerDate()
        ' The lookup lists machines as Series-DocNo for equipment rows that have an EQPNo; fieldnm
        ' repeats the same expression so the lookup can match typed text against it.
        Me.GridtxtMcnNo.DbQuery = "SELECT LTRIM(Series) + '-' + LTRIM(STR(DocNo)) AS McnNo" _
                      & " FROM TrnEQP" _
                      & " WHERE (EQPNo IS NOT NULL)" _
                      & " ORDER BY Series, DocNo"
        Me.GridtxtMcnNo.fieldnm = "LTRIM(Series) + '-' + LTRIM(STR(DocNo))"
        Me.GridtxtMcnNo.TabNm = "TrnEQP"

        ' When the server date falls inside the global fromdate..todate period, the range ends
        ' today; otherwise the whole period is shown. For example, with a period ending on the
        ' 31st and a server date of the 10th, the To picker shows the 10th.
        If ServerDateTime >= fromdate And ServerDateTime <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If

        ' A missing or empty INI value falls back to WIN, so the output selector is never left
        ' blank on first use.
        sValue = INIRead(sPath, "SWI_RPT_Type", "SWI RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        Else
            If sValue = "" Then
                ComboBox1.Text = "WIN"
            Else
                ComboBox1.Text = sValue
            End If
        End If

        sValue = INIRead(sPath, "SWI_Itm_SZ", "SWI Itm SZ", "")


        Dim strRights As String
        ' Each rights flag equal to 1 adds one letter, so a user with view and print rights only
        ' sees "VP" in LblRight.
        Call Get_Right(UserCode, MDIParent1.StockWiseItemReportToolStripMenuItem.Tag, branch, 1, URights)
        strRights = ""
        If URights.Add = 1 Then strRights = strRights + "A"
        If URights.Edit = 1 Then strRights = strRights + "E"
        If URights.Del = 1 Then strRights = strRights + "D"
        If URights.Fshow = 1 Then strRights = strRights + "F"
        If URights.VEIW = 1 Then strRights = strRights + "V"
        If URights.Printing = 1 Then strRights = strRights + "P"
        Me.LblRight.Text = strRights
        ' Printing is disabled only when the flag is exactly 0; any other value leaves the button
        ' enabled.
        Me.btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
    End Sub
    ''' <summary>
    ''' frmset runs after InitializeComponent so the controls it receives on the form already exist.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        frmset(Me)
    End Sub

    ''' <summary>
    ''' The form and each panel are redrawn through the shared repaint helpers.
    ''' </summary>
    Private Sub Frm_StockWiseItemReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub

    ''' <summary>
    ''' The machine lookup is usable only while the box is ticked.
    ''' </summary>
    Private Sub chkMcnNo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMcnNo.CheckedChanged
        If chkMcnNo.Checked = True Then
            GridtxtMcnNo.Enabled = True
            Me.GridtxtMcnNo.TextBox1.Focus()
        Else
            GridtxtMcnNo.Enabled = False
            ' Clearing the text matters because itm_Sto_Stmt filters on any non-empty machine text
            ' regardless of the checkbox.
            GridtxtMcnNo.TextBox1.Text = ""
            GridtxtMcnNo.gridvis()
            Me.dtpickerfrom.Focus()
        End If
    End Sub

    Private Sub btnprint1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Rights are checked again here, so a disabled state cannot be bypassed by a key press
        ' reaching the handler.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then Exit Sub
        ' CatchItem must run first because itm_Sto_Stmt updates and reads the tempdb table that
        ' CatchItem creates. Both radio states call the same statement builder; the detail
        ' differences are decided inside it.
        Call CatchItem()
        If RbEqpDtl.Checked = True Then
            Call itm_Sto_Stmt()
        Else
            Call itm_Sto_Stmt()
        End If
    End Sub

    ''' <summary>
    ''' Recreates the per-user working table as a copy of every TrnEQP row marked 'C', with six
    ''' float columns added at zero for quantities and amounts.
    ''' </summary>
    Private Sub CatchItem()
        Dim Ssql As String = ""
        Dim sTmp As Object = ""
        Dim S1 As Object = ""
        ' Naming the table after UserCode keeps users on the same server from sharing one working
        ' table.
        S1 = "MfgItmStock_" & UserCode.ToString
        ' The table is dropped first because SELECT INTO fails if the target table already exists.
        Call DropTempdb(S1)
        Ssql = "select *, CAST(0 AS float) AS OpQty, CAST(0 AS float) AS OpAmt," _
               & " CAST(0 AS float) AS MfgQty," _
               & " CAST(0 AS float) AS MfgAmt," _
               & " CAST(0 AS float) AS SaleQty," _
               & " CAST(0 AS float) AS SaleAmt" _
               & " into tempdb.dbo." & S1 & " FROM TrnEQP where iseditdel='C' "

        Call commexe(Ssql, "")
    End Sub

    Private Sub btnexit1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Computes opening, manufactured, sold and closing quantities in the working table and exports
    ''' the grouped result in the format chosen in ComboBox1.
    ''' </summary>
    Private Sub itm_Sto_Stmt()
        Dim Ads As New ADODB.Recordset
        Dim Ads1 As New ADODB.Recordset
        Dim sCols, S2, S3 As String
        Dim sOrder, S4, Shd As Object
        Dim OLoc As String
        Dim sFilter As Object
        Dim sFrom As String = ""
        Dim sTo As Object = ""
        Dim S5 As Object = ""
        Shd = ""
        S5 = "MfgItmStock_" & UserCode.ToString
        ' Both bounds are formatted as day/month-name/year text and embedded as literals in every
        ' date comparison below.
        sFrom = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        sTo = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        t2 = "DATE : " + sFrom + " TO " + sTo + ""
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        Ads.Open(sql, cn1, 1, 1)
        ' With no company row the report stops here, before any temp-table updates.
        If Ads.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            Ads.Close()
            Exit Sub
        Else
            t1 = Ads.Fields.Item("CmpNme").Value
            Ads.Close()
            ' Resets every computed column so the steps below start from zero.
            cn1.Execute(" Update tempdb.dbo." & S5 & " set OpQty=0.00,OpAmt = 0.00,MfgQty=0.00,MfgAmt=0.00,SaleQty=0.00,SaleAmt=0.00 ")
            t5 = "Stock Wise Item Report ( Purchase Unit Wise )"
            ' Seeds OpQty from rows with the same entno whose EntNo encodes the current branch;
            ' for an integer EntNo of -3000005, integer division gives -3 and the negation 3, so
            ' that row matches branch 3.
            Shd = "update tempdb.dbo." & S5 & " set OpQty = (SELECT ISNULL(SUM(Qty), 0) AS Qty " _
                   & "FROM tempdb.dbo." & S5 & " as M WHERE (EntNo / 1000000 * - 1 = " & branch & ") " _
                   & "AND (IsEditDel = 'C') and M.entno=tempdb.dbo." & S5 & ".entno)"
            cn1.Execute(Shd)
            ' Adds quantities started before the From date, so items made earlier count as opening
            ' stock.
            Shd = "update tempdb.dbo." & S5 & " set OpQty = OpQty + (SELECT ISNULL(SUM(Qty), 0) AS Qty " _
                 & "FROM tempdb.dbo." & S5 & " as M WHERE (StartDt < '" & sFrom & "') AND (IsEditDel = 'C') " _
                 & " AND (EQPNo IS NOT NULL) and M.entno=tempdb.dbo." & S5 & ".entno)"
            cn1.Execute(Shd)

            ' Subtracts quantities whose linked sale (CdSale to TrnSale.EntNo) was invoiced before
            ' the From date, since those already left stock.
            Shd = "UPDATE tempdb.dbo." & S5 & " SET OpQty = OpQty - (SELECT ISNULL(SUM(M.Qty), 0) AS SalQty " _
                & "FROM tempdb.dbo." & S5 & " M INNER JOIN TrnSale ON M.CdSale = TrnSale.EntNo " _
                & "WHERE (TrnSale.IsEditDel = 'C') AND (TrnSale.InvDT < '" & sFrom & "') AND (M.EQPNo IS NOT NULL) " _
                & "AND (M.entno = tempdb.dbo." & S5 & ".entno))"
            cn1.Execute(Shd)

            ' Quantities started within the range, both ends inclusive, become MfgQty.
            Shd = "update tempdb.dbo." & S5 & " set MfgQty = (SELECT ISNULL(SUM(Qty), 0) AS Qty " _
                   & "FROM tempdb.dbo." & S5 _
                   & " as M WHERE (StartDt between '" + sFrom + "' and '" & sTo & "') " _
                   & "AND (IsEditDel = 'C') AND (EQPNo IS NOT NULL) and M.entno=tempdb.dbo." & S5 & ".entno)"
            cn1.Execute(Shd)
            ' Quantities whose sale invoice date lies within the range become SaleQty.
            Shd = "UPDATE tempdb.dbo." & S5 & " SET SaleQty = (SELECT ISNULL(SUM(M.Qty), 0) AS SalQty " _
                & "FROM tempdb.dbo." & S5 & " M INNER JOIN TrnSale ON M.CdSale = TrnSale.EntNo " _
                & "WHERE (TrnSale.IsEditDel = 'C') AND (TrnSale.InvDT BETWEEN '" & sFrom & "' AND '" & sTo & "') AND (M.EQPNo IS NOT NULL) " _
                & "AND (M.entno = tempdb.dbo." & S5 & ".entno))"
            cn1.Execute(Shd)
            ' Amount columns are kept at zero wherever the matching quantity is zero.
            sql = "Update tempdb.dbo." & S5 & " Set OpAmt = 0 Where OpQty=0"
            cn1.Execute(sql)
            sql = "Update tempdb.dbo." & S5 & " Set MfgAmt = 0 Where MfgQty=0"
            cn1.Execute(sql)
            sql = "Update tempdb.dbo." & S5 & " Set SaleAmt = 0 Where SaleQty=0"
            cn1.Execute(sql)
            ' Quantities are rounded to two decimals, then stored back into the float columns.
            sql = "Update tempdb.dbo." & S5 & " Set OpQty = convert(decimal(14,2),OpQty),SaleQty=Convert(Decimal(14,2),SaleQty),MfgQty=Convert(Decimal(14,2),MfgQty) "
            cn1.Execute(sql)
            sCols = ""
            t5 = ""
            S2 = ""
            sOrder = ""
            sFilter = ""
            ' The title gains the Machine prefix only while the machine checkbox is ticked.
            t5 = IIf(chkMcnNo.Checked, "Machine", "")
            t5 = IIf(t5 = "", "Equipment Item Stock Report", t5 & " Wise Equipment Item Stock Report")
            ' Detail mode adds the machine number column, an optional single-machine filter and
            ' grouping and ordering by Series and DocNo.
            If RbEqpDtl.Checked = True Then
                sCols = sCols + "LTRIM(Series) + '-' + LTRIM(STR(DocNo)) AS McnNo,"
                If GridtxtMcnNo.TextBox1.Text.Trim.Length > 0 Then
                    ' Single quotes in the typed machine number are doubled so the literal stays
                    ' well-formed inside the SQL text.
                    sFilter = sFilter + "AND LTRIM(Series) + '-' + LTRIM(STR(DocNo))='" & Replace(GridtxtMcnNo.TextBox1.Text, "'", "''") & "'"
                End If
                S2 = S2 + ", Series, DocNo"
                sOrder = sOrder + " ORDER BY Series, DocNo "
            End If
            ' CloQty is summed as OpQty + MfgQty - SaleQty per group; an item with 5 started
            ' before the range and 5 sold inside it gives 5 + 0 - 5 = 0.
            sql = "SELECT " & sCols & "EQPNo, SUM(OpQty) AS OpQty, " _
                   & "SUM(MfgQty) AS MfgQty, " _
                    & "SUM(SaleQty) AS SaleQty, " _
                    & "SUM(OpQty + MfgQty - SaleQty) AS CloQty " _
                    & "FROM tempdb.dbo." & S5 & " where (EQPNo IS NOT NULL) " & sFilter & " GROUP BY EQPNo" & S2 & "" & sOrder & ""
            Ads.Open(sql, cn1, 1, 1)
            If Ads.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                Ads.Close()
                Exit Sub
            Else
                ' The SWIR layout rows are deleted before new ones are inserted, so columns from a
                ' previous run do not carry over.
                cn1.Execute("Delete From R_Set1 where reportname='SWIR'")
                S3 = ""
                S4 = ""
                ' In this mode, with the machine box ticked, the title is replaced by the
                ' group-wise text and S3 becomes "name" before the columns are registered.
                If rbAll.Checked = True Then
                    OLoc = ""
                    S3 = ""
                    S4 = ""

                    If chkMcnNo.Checked = True Then
                        t5 = "Group Wise Item Stock Report  ( Purchase Unit Wise )"
                        If S3 = "" Then S3 = "name"
                    End If
                    Call Inst_RSet1("eqpno", "EQUIPMENT NO.", 25, 1, "T", "L", 1, "", OLoc, "", "", "", "N", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("Location", "Location", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")

                    Call Inst_RSet1("OpQty", "OPN QTY", 10, 2, "N", "R", 1, "0.00", S4, S3, "", "", "Y", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("OpAmt", "OPN AMT", 10, 3, "N", "R", 1, "0.00", S4, S3, "", "", "Y", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("InwQty", "INW QTY", 10, 4, "N", "R", 1, "0.00", S4, S3, "", "", "Y", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("InwAmt", "INW AMT", 10, 5, "N", "R", 1, "0.00", S4, S3, "", "", "Y", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("IssQty", "ISS QTY", 10, 6, "N", "R", 1, "0.00", S4, S3, "", "", "Y", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("IssAmt", "ISS AMT", 10, 7, "N", "R", 1, "0.00", S4, S3, "", "", "Y", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("CloQty", "CLO QTY", 10, 6, "N", "R", 1, "0.00", S4, S3, "", "", "Y", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("CloAmt", "CLO AMT", 10, 7, "N", "R", 1, "0.00", S4, S3, "", "", "Y", "", "", "SWIR", "N", "")

                ElseIf rbqty.Checked = True Then
                    S3 = ""
                    ' Quantity mode registers the four quantity columns the grouped query returns,
                    ' adding the machine column only when detail mode selected McnNo.
                    If RbEqpDtl.Checked = True Then
                        Call Inst_RSet1("McnNo", "MACHINE NO.", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
                    End If
                    Call Inst_RSet1("eqpno", "EQUIPMENT NO.", 20, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("OpQty", "OPN QTY", 10, 2, "N", "R", 1, "0.00", S3, S4, "", "", "Y", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("MfgQty", "MFG QTY", 10, 4, "N", "R", 1, "0.00", S3, S4, "", "", "Y", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("SaleQty", "SALE QTY", 10, 6, "N", "R", 1, "0.00", S3, S4, "", "", "Y", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("CloQty", "CLO QTY", 10, 6, "N", "R", 1, "0.00", S3, S4, "", "", "Y", "", "", "SWIR", "N", "")
                ElseIf rbamount.Checked = True Then
                    ' Amount mode registers item, location, unit and amount columns, with ItemNo
                    ' given a Y flag and its own name in the last two arguments.
                    Call Inst_RSet1("ItemNo", "Item No", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "Y", "ItemNo")
                    Call Inst_RSet1("ItemName", "Item Name", 20, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("Location", "Location", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("OpAmt", "OPN AMT", 10, 3, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("InwAmt", "INW AMT", 10, 5, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("IssAmt", "ISS AMT", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
                    Call Inst_RSet1("CloAmt", "CLO AMT", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
                End If

                ' The layout rows are read back in insertion order (AutoNo) and handed to the
                ' formatter before any export.
                sql = "select * from R_Set1 where reportName='SWIR' order By AutoNo"
                Ads1.Open(sql, cn1, 1, 1)
                If Ads1.EOF Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    Ads1.Close()
                    Ads.Close()
                    Exit Sub
                Else
                    ks002Lib.Set_Repot_Format(Ads1)
                    iERepoFileName = "C:\temp1\2.html"
                    ServerDate()
                    ' WIN writes an HTML file and opens it in FrmBrowser, DOS writes a text file
                    ' and passes it to an external print program, and EXCEL exports directly; any
                    ' other text produces no output.
                    If ComboBox1.Text = "WIN" Then
                        t3 = "Print-Out Date Time : " + ServerDateTime.ToString + ""
                        ks002Lib.HTML_Export(Ads, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
                        FrmBrowser.PL = "L"
                        FrmBrowser.Show()
                    ElseIf ComboBox1.Text = "DOS" Then
                        t3 = "Print-Out Date Time : " + ServerDateTime.ToString + ""
                        ks002Lib.Text_Rpt(Ads, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                        Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
                    ElseIf ComboBox1.Text = "EXCEL" Then
                        t3 = "Print-Out Date Time : " + ServerDateTime.ToString + ""
                        ks002Lib.Excel_Export(Ads, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
                    End If
                    Ads.Close()
                    Ads1.Close()
                    ' The working table is dropped only on this path; the early exits above leave
                    ' it until the next CatchItem drops it.
                    Call DropTempdb(S5)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every change to the output type is saved at once, with an empty choice stored as WIN, so the
    ''' next Load restores it.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            Call INIWrite(sPath, "SWI_RPT_Type", "SWI RPT Type", "WIN")
        Else
            Call INIWrite(sPath, "SWI_RPT_Type", "SWI RPT Type", ComboBox1.Text)
        End If
    End Sub

    ''' <summary>
    ''' Leaving detail mode unticks and clears the machine filter, so neither the Machine title nor
    ''' a stale machine number carries into the next report.
    ''' </summary>
    Private Sub RbEqpDtl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbEqpDtl.CheckedChanged
        If RbEqpDtl.Checked = True Then
            chkMcnNo.Enabled = True
            chkMcnNo.Focus()
        Else
            chkMcnNo.Checked = False
            chkMcnNo.Enabled = False
            GridtxtMcnNo.TextBox1.Clear()
            GridtxtMcnNo.gridvis()
            GridtxtMcnNo.Enabled = False
        End If
    End Sub

    Private Sub GridtxtMcnNo_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtMcnNo.TKeyPress
        ' Enter in the machine lookup moves focus to the next control as Tab would.
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{tab}")
    End Sub

    ''' <summary>
    ''' One handler gives Enter the Tab behaviour for the dates, the checkbox, the selector and both
    ''' buttons.
    ''' </summary>
    Private Sub dtpickerfrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpickerfrom.KeyPress, btnprint1.KeyPress, btnexit1.KeyPress, chkMcnNo.KeyPress, ComboBox1.KeyPress, dtpickerto.KeyPress
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{tab}")
    End Sub

    ''' <summary>
    ''' dtpickerto already gets the Tab behaviour from the shared handler above; this handler does
    ''' nothing.
    ''' </summary>
    Private Sub dtpickerto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpickerto.KeyPress
        If Asc(e.KeyChar) = 13 Then
        End If
    End Sub
End Class
End Namespace
