' Builds an equipment scrap report for the current branch over a date range, either as a summary
' of all scrap returns or limited to equipment sharing the name of one entry picked in the lookup
' grid. Load prepares the lookup query, the default dates, the saved output type and item-name
' width from the INI file, and the user's rights. The print click gathers the header texts, runs
' the scrap query, rewrites the 'ESCR' column layout in R_Set1 and hands both recordsets to
' ks002Lib to write HTML, text or Excel output. The output type and width are saved back to the
' INI file on every change, so the next load restores them.
Imports System.Data.SqlClient
Imports ADODB
Imports KS002
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Public Class Frm_EQPScrapReport
    ''' <summary>
    ''' Report header texts passed to every export: t1 company name, t2 date range, t3 print time,
    ''' t5 title; t4 is passed through unset.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Date-range WHERE clause for the summary query, rebuilt on each print click.
    ''' </summary>
    Dim hfqry As String
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    Dim URights As URR
    Private Sub Frm_EQPScrapReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ServerDate()
        ' Lookup rows show each equipment as Series-DocNo, so series "EQ" with DocNo 12 appears as
        ' "EQ-12". Only this branch's TrnEQP rows with IsEditDel 'C' whose item is of type EQP are
        ' listed, ordered by series, then number.
        gridtxtmacnm.DbQuery = "SELECT TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) AS EQPNo, " & _
                                "TrnEQP.EQPNo AS EqpCode, MstItm.ItemNmE as EqpName " & _
                                " FROM TrnEQP INNER JOIN  MstItm ON TrnEQP.EQPNm = MstItm.CdItem " & _
                                " WHERE TrnEQP.BranchNo='" & branchno.ToString & "' and (TrnEQP.Series IS NOT NULL) AND (TrnEQP.DocNo IS NOT NULL) AND TrnEQP.IsEditDel='C' AND (MstItm.Data = 'EQP') " & _
                                " ORDER BY TrnEQP.Series, TrnEQP.DocNo"
        ' fieldnm repeats the display column's Series-DocNo expression over TrnEQP, so typed text
        ' is compared in the same form the grid shows.
        gridtxtmacnm.fieldnm = "Series+ '-' + LTRIM(STR( DocNo ))"
        gridtxtmacnm.TabNm = "TrnEQP"
        gridtxtmacnm.CheckValue = True


       
        ' When the server date falls inside fromdate..todate, the "to" picker defaults to today;
        ' for a range of Apr 1 to Mar 31 viewed on Jun 10 the pickers show Apr 1 to Jun 10.
        ' Otherwise the full range is shown.
        If CDate(ServerDateTime) >= fromdate And CDate(ServerDateTime) <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If

        ' A missing or empty INI value falls back to WIN, the same value ComboBox1_TextChanged
        ' writes for an empty box.
        sValue = INIRead(sPath, "ESCR_RPT_Type", "ESCR RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If
        ' ===================get value 
        sValue = INIRead(sPath, "EICS_Itm_SZ", "EICS Itm SZ", "")
        ' The width defaults to 25 when nothing is stored, matching what ItmSZ_TextChanged saves
        ' for an empty box.
        If sValue = "25" Then
            ItmSZ.Text = "25"
        ElseIf sValue = "" Then
            ItmSZ.Text = "25"
        Else
            ItmSZ.Text = sValue
        End If


        Get_Right(UserCode, MDIParent1.EquipmentScrapReportToolStripMenuItem.Tag, branch, 1, URights)
        ' Rights are shown as letters in fixed order A, E, D, F, V, P; a user with only Add and
        ' Printing sees "AP".
        Dim RightS As String = ""
        If URights.Add = 1 Then RightS += "A"
        If URights.Edit = 1 Then RightS += "E"
        If URights.Del = 1 Then RightS += "D"
        If URights.Fshow = 1 Then RightS += "F"
        If URights.VEIW = 1 Then RightS += "V"
        If URights.Printing = 1 Then RightS += "P"
        LblRight.Text = RightS
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)


    End Sub

    Sub New()
        InitializeComponent()
        ' frmset runs after InitializeComponent so the form's controls already exist when it is
        ' applied.
        frmset(Me)
    End Sub

    Private Sub chkmachinename_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkmachinename.CheckedChanged
        If chkmachinename.Checked = True Then
            gridtxtmacnm.Enabled = True
            gridtxtmacnm.TextBox1.Focus()
        Else
            ' Unchecking clears the chosen equipment, and an empty box makes the print click
            ' produce the summary report.
            gridtxtmacnm.Enabled = False
            gridtxtmacnm.TextBox1.Text = ""
            gridtxtmacnm.gridvis()
        End If
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Rights are checked again at click time, so the button stays disabled for users without
        ' the printing right.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then Exit Sub
        Dim rs As New ADODB.Recordset
        Dim rs2 As New Recordset ' ADODB.Recordset

        Dim todt As String = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        Dim fromdt As String = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")


        hfqry = ""
        ' The date clause is built only when both pickers hold text.
        If dtpickerto.Text <> "" And dtpickerfrom.Text <> "" Then
            If hfqry = "" Then
                hfqry = " where  TrnScrapReturn.ScrapReturnDt between '" & fromdt & "' " & _
                        "and '" & todt & "'"
            End If
        End If
        If chkmachinename.Checked = True Then
            ' With the equipment filter on, printing stops until an equipment number is entered.
            If gridtxtmacnm.TextBox1.Text = "" Then
                MsgBox("Please Enter The Equipment Name", MsgBoxStyle.Information, MsgTitle)
                gridtxtmacnm.TextBox1.Focus()
                Exit Sub
            End If
        End If
        Dim EQPName As String = ""
        ' Finds the item name for the typed Series-DocNo key; when no row matches, EQPName stays
        ' empty.
        sql = "Select  MstItm.ItemNmE FROM   TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem" & _
                               " WHERE (Branchno = '" & branchno.ToString & "') AND (Series + '-' + LTRIM(STR(DocNo)) = @EQPNo)"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EQPNo", gridtxtmacnm.TextBox1.Text)
        dr = cmd.ExecuteReader
        If dr.Read Then
            EQPName = dr.GetValue(0)
        End If


        '  comp Select **********************
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        ' Only the first MstCmp row is read, and its name becomes t1; with no company row,
        ' printing stops before the report query runs.
        rs.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        t2 = "DATE : " & fromdt & " TO " & todt & ""

        If rs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        End If
        t1 = rs.Fields("CmpNme").Value

        rs.Close()
        ' An empty equipment box selects the summary: every scrap return of this branch in the
        ' date range, whichever equipment it belongs to.
        If gridtxtmacnm.TextBox1.Text = "" Then
            t5 = "Summary Equipment Scrap Report"
            sql = "SELECT TrnScrapReturn.Series + '-' + LTRIM(STR(TrnScrapReturn.ScrapReturnNo)) " & _
             "AS ScrapNo, TrnScrapReturn.ScrapReturnDt As ScrapDt, MstItm.ItemNo, " & _
             "MstItm.ItemNmE, TrnScrapReturn.KG, MstEmp.empnm AS ReceivedBy, MstEmp_1.empnm AS EntryBy, " & _
             " TrnScrapReturn.EQPNo " & _
             "FROM TrnScrapReturn INNER JOIN MstItm ON TrnScrapReturn.EQPCode = MstItm.CdItem " & _
             "INNER JOIN MstEmp ON TrnScrapReturn.ReceivedBy = MstEmp.empid " & _
             "INNER JOIN MstEmp MstEmp_1 ON TrnScrapReturn.EntryBy = MstEmp_1.empid " & hfqry & _
              " and TrnScrapReturn.IsEditDel = 'C' AND TrnScrapReturn.BranchNo = '" & branchno.ToString & "'"
        Else
            ' This query does not use hfqry; it applies the same date range itself and matches by
            ' item name, so every equipment item with the same name is included.
            t5 = "Equipment Scrap Report"
            ' Quotes in the name are doubled before it is placed in the literal, so a name such as
            ' Pump 'A' is sent as Pump ''A''.
            sql = "SELECT TrnScrapReturn.Series + '-' + LTRIM(STR(TrnScrapReturn.ScrapReturnNo)) " & _
                "AS ScrapNo, TrnScrapReturn.ScrapReturnDt As ScrapDt, MstItm.ItemNo, " & _
                "MstItm.ItemNmE, TrnScrapReturn.KG, MstEmp.empnm AS ReceivedBy, MstEmp_1.empnm AS EntryBy, " & _
                " TrnScrapReturn.EQPNo " & _
                "FROM TrnScrapReturn INNER JOIN MstItm ON TrnScrapReturn.EQPCode = MstItm.CdItem " & _
                "INNER JOIN MstEmp ON TrnScrapReturn.ReceivedBy = MstEmp.empid " & _
                "INNER JOIN MstEmp MstEmp_1 ON TrnScrapReturn.EntryBy = MstEmp_1.empid WHERE TrnScrapReturn.IsEditDel = 'C' AND TrnScrapReturn.BranchNo = '" & branchno.ToString & "'" & _
                " AND MstItm.ItemNmE='" & Replace(EQPName, "'", "''") & "'" & _
                " AND TrnScrapReturn.ScrapReturnDt between '" & fromdt & "' and '" & todt & "'"
        End If

        rs.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        ' When no scrap rows match, printing stops before R_Set1 is touched, so the previous
        ' layout rows stay in place.
        If rs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        Else
            ' Old 'ESCR' layout rows are removed first so the inserts below do not pile up across
            ' prints. The rows are read back ordered by AutoNo, and the third argument gives each
            ' column's width, 13 for Scrap No.
            cn1.Execute("Delete From R_Set1 where reportname='ESCR'")
            Inst_RSet1("ScrapNo", "Scrap No", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ESCR", "N", "")
            Inst_RSet1("ScrapDt", "Scrap Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "ESCR", "N", "")
            Inst_RSet1("EQPNo", "Machine No", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ESCR", "N", "")
            Inst_RSet1("ItemNo", "Item No", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ESCR", "N", "")
            ' The item name column width comes from ItmSZ, which allows two digits, so at most 99.
            ' An empty box uses 25.
            Inst_RSet1("ItemNmE", "Item Name", If(ItmSZ.Text = "", 25L, Convert.ToInt64(ItmSZ.Text)), 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ESCR", "N", "")
            ' KG is set up unlike the text columns: type N, R, format 0.00 and Y where the other
            ' columns have N.
            Inst_RSet1("KG", "Weight(KGS)", 12, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "ESCR", "N", "")
            Inst_RSet1("ReceivedBy", "Received By", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ESCR", "N", "")
            Inst_RSet1("EntryBy", "Entry By", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ESCR", "N", "")
            sql = "select * from R_Set1 where reportName='ESCR' order By AutoNo"
            ' The fresh layout is loaded into ks002Lib through Set_Repot_Format before any export,
            ' so the output uses these column settings.
            rs2.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            If rs2.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs2.Close()
                rs.Close()
                Exit Sub
            End If
            ks002Lib.Set_Repot_Format(rs2)
            iERepoFileName = "C:\temp1\2.html"
            ServerDate()
            ' Only WIN, DOS and EXCEL produce output; any other text skips the export, but both
            ' recordsets are still closed. Each mode stamps t3 with the server time read just
            ' before.
            If ComboBox1.Text = "WIN" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                With ks002Lib
                    .HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
                    ' The browser form is shown after HTML_Export has written the file named in
                    ' iERepoFileName.
                    FrmBrowser.PL = "L"
                    FrmBrowser.Show()
                End With
            ElseIf ComboBox1.Text = "DOS" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                Dim iFileNo As Integer = 1
                ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, iFileNo, 0, 0)
                ' The text report is written first, then dpnt.exe is started with that file path
                ' followed by ",,,0".
                Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
            ElseIf ComboBox1.Text = "EXCEL" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                Dim iFileNo As Integer = 1
                Dim gstr As String = Nothing
                Dim gint As String = Nothing
                Dim gdbl As String = Nothing
                Dim gdate As String = Nothing
                Dim gbool As String = Nothing
                ' The Excel export gets an empty file path, and the five g variables start as
                ' Nothing.
                ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, iFileNo, gstr, gint, gdbl, gdate, gbool)
            End If
            rs.Close()
            rs2.Close()
        End If
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Close()
    End Sub

    Private Sub gridtxtmacnm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtmacnm.KeyPress
        ' Pressing Enter in the lookup moves focus to the print button; the TKeyPress handler
        ' below does the same for that event.
        If Asc(e.KeyChar) = Windows.Forms.Keys.Enter Then
            btnprint1.Focus()
        End If
    End Sub
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            ' Every change is saved at once, with an empty box stored as WIN.
            INIWrite(sPath, "ESCR_RPT_Type", "ESCR RPT Type", "WIN")
        Else
            INIWrite(sPath, "ESCR_RPT_Type", "ESCR RPT Type", ComboBox1.Text)
        End If
    End Sub

    Private Sub Frm_EQPScrapReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Each Paint handler hands its own control to the shared repaint helper.
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)

    End Sub

    Private Sub Panel6_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)

    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)

    End Sub

    Private Sub ItmSZ_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ItmSZ.KeyPress
        ' Each keystroke is replaced by the code onlynumber returns for it and for the ItmSZ box.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), ItmSZ))
    End Sub
    Private Sub ItmSZ_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItmSZ.TextChanged
        If ItmSZ.Text = "" Then
            ' An empty box is stored as 25, so the next load and the report both use 25.
            INIWrite(sPath, "EICS_Itm_SZ", "EICS Itm SZ", "25")
        Else
            INIWrite(sPath, "EICS_Itm_SZ", "EICS Itm SZ", ItmSZ.Text)
        End If
    End Sub
    Private Sub gridtxtmacnm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtmacnm.TKeyPress
        If Asc(e.KeyChar) = Windows.Forms.Keys.Enter Then
            btnprint1.Focus()
        End If
    End Sub


End Class
End Namespace
