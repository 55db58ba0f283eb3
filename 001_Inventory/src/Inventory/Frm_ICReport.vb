' Prints one of two inspection reports: cleared inspection certificates within a date range, or
' pending intimations that have no cleared inspection yet. Load fills the date pickers from the
' server date and the fromdate/todate bounds, shows the user's rights as letters, and restores the
' output type from an INI file, which the combo box writes back on every change. The print click
' reads the company name, builds the report query, rewrites that report's layout rows in R_Set1
' and reads them back for ks002Lib. It then exports the data as HTML, text or Excel depending on
' the combo text. The header strings t1, t2, t3 and t5 and the recordsets are form fields filled
' step by step within one click.
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Public Class Frm_ICReport
    Dim URights As URR
    ''' <summary>
    ''' Same INI file and key are read in Load and written in ComboBox1_TextChanged, so the output
    ''' choice persists between sessions.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Private Sub Frm_ICReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ServerDate()
        ' When today lies inside the range, the end picker shows the server date rather than
        ' todate, so a report covers up to today; outside the range both range bounds are shown.
        If ServerDateTime >= fromdate And ServerDateTime <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If
        ' Fills URights for the menu item's Tag and the current branch; the Printing flag gates
        ' btnprint1 later.
        Get_Right(UserCode, MDIParent1.ICReportToolStripMenuItem.Tag, branch, 1, URights)

        ' Letters are appended in the fixed order A, E, D, F, V, P and only for a flag equal to 1,
        ' so Add=1, VEIW=1, Printing=1 gives "AVP".
        Dim rightLetters As String = ""
        If URights.Add = 1 Then
            rightLetters = rightLetters + "A"
        End If
        If URights.Edit = 1 Then
            rightLetters = rightLetters + "E"
        End If
        If URights.Del = 1 Then
            rightLetters = rightLetters + "D"
        End If
        If URights.Fshow = 1 Then
            rightLetters = rightLetters + "F"
        End If
        If URights.VEIW = 1 Then
            rightLetters = rightLetters + "V"
        End If
        If URights.Printing = 1 Then
            rightLetters = rightLetters + "P"
        End If
        LblRight.Text = rightLetters


        ' A missing value and "WIN" both select WIN; any other stored text is shown unchanged.
        sValue = INIRead(sPath, "IC_RPT_Type", "IC RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If
    End Sub
    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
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
    Dim sValue As String
    ''' <summary>
    ''' When Load changes the text this also fires, so the value just read is written straight back;
    ''' an empty combo is stored as WIN.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "IC_RPT_Type", "IC RPT Type", "WIN")
        Else
            INIWrite(sPath, "IC_RPT_Type", "IC RPT Type", ComboBox1.Text)
        End If
    End Sub
    Dim hfqry As String
    Dim t1, t2, t3, t4, t5 As String
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click

        ' A user without the printing right gets the button disabled, so it cannot be clicked
        ' again while this form is open.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        End If
        Dim rs As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        ' hfqry is cleared on each click, so the date filter below is always built in its "where"
        ' form.
        hfqry = ""
        ' Both dates become day/abbreviated-month/year strings that are placed in quotes inside
        ' the SQL.
        Dim Dates As String = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        Dim Dates1 As String = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp  "
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        t2 = "DATE : " & Dates1 & " TO " & Dates & ""

        ' Only the first company row is used, and only its name goes into the header t1.
        If rs.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
        Else
            t1 = rs.Fields("CmpNme").Value
            rs.Close()
            If dtpickerto.Text <> "" And dtpickerfrom.Text <> "" Then
                If hfqry = "" Then
                    hfqry = " where TrnInspection.ICDate between '" & Dates1 & "' and '" & Dates & "'"
                Else
                    hfqry = hfqry & " and TrnInspection.ICDate between '" & Dates1 & "' and '" & Dates & "'"
                End If
            End If

            ' The IC query appends "and IsEditDel = 'C'" after hfqry, so it needs the date where
            ' clause built above, which exists only when both pickers have text. GROUP BY removes
            ' duplicate item rows, and sorting is by the numeric CdICNo.
            If rbicrpt.Checked = True Then
                t5 = "INSPECTION CLEARANCE REPORT"
                sql = "SELECT TrnInspection.ICSeries + ' - ' + LTRIM(STR(TrnInspection.CdICNo)) AS ICNO, TrnInspection.ICDate, MstLedger.LedNmE, MstItm.ItemNo, MstItm.ItemNmE " & _
                        "FROM TrnInspection INNER JOIN TrnMIN ON TrnInspection.MinEntNo = TrnMIN.EntNo INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed INNER JOIN " & _
                        "TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem " & hfqry & " and (TrnInspection.IsEditDel = 'C') " & _
                        "GROUP BY TrnInspection.ICSeries + ' - ' + LTRIM(STR(TrnInspection.CdICNo)), TrnInspection.ICDate, MstLedger.LedNmE, MstItm.ItemNo, MstItm.ItemNmE, TrnInspection.CdICNo " & _
                        "ORDER BY TrnInspection.CdICNo "
            ElseIf rbicpeningrpt.Checked = True Then
                ' The pending report ignores the date range; it keeps intimations whose
                ' series-number key is absent from every inspection with IsEditDel = 'C'.
                t2 = "DATE : " & "ALL DATE"
                t5 = "PENDING INSPECTION REPORT "
                sql = "SELECT MstLedger.LedNmE, TrnMIN.Series + '-' + LTRIM(STR(TrnMIN.CdMINNo)) AS MinNo, TrnMIN.MINDt, " & _
                      "TrnMIN.MINType, TrnIntimation.IRSeries + '-' + LTRIM(STR(TrnIntimation.CdIRNo)) AS IntiNo " & _
                      "FROM MstLedger INNER JOIN TrnMIN ON MstLedger.CdLed = TrnMIN.CdSupplier INNER JOIN TrnIntimation ON " & _
                      "TrnMIN.CdMINNo = TrnIntimation.MinNo AND TrnMIN.Series + '-' + LTRIM(STR(TrnMIN.CdMINNo)) = TrnIntimation.Minseries + '-' + " & _
                      "LTRIM(STR(TrnIntimation.MinNo)) WHERE ((TrnIntimation.IRSeries + '-' + LTRIM(STR(TrnIntimation.CdIRNo))) NOT IN (SELECT IRSeries + '-' + " & _
                      "LTRIM(STR(IRNo)) FROM TrnInspection WHERE IsEditDel = 'C')) AND (TrnIntimation.IsEditDel = 'C') AND (TrnMIN.IsEditDel = 'C') ORDER BY MstLedger.LedNmE"
            End If

            rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

            ' An empty result shows the message and skips the layout and export steps.
            If rs.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()
            Else
                If rbicrpt.Checked = True Then
                    ' Old layout rows for this report name are deleted before new ones are
                    ' inserted, so repeated prints do not accumulate duplicate column definitions.
                    cn1.Execute("Delete From R_Set1 where ReportName='ICRpt'")
                    Inst_RSet1("ICNO", "IC No.", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ICRpt", "Y", "ICNO")
                    Inst_RSet1("ICDate", "IC DATE", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ICRpt", "Y", "ICNO")
                    Inst_RSet1("LedNmE", "PARTY NAME", 30, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ICRpt", "Y", "ICNO")
                    Inst_RSet1("ItemNo", "ITEM NO.", 10, 1, "T", "L", 1, "", "", "", "", "", "Y", "", "", "ICRpt", "N", "")
                    Inst_RSet1("ItemNmE", "ITEM NAME", 30, 1, "T", "L", 1, "", "", "", "", "", "Y", "", "", "ICRpt", "N", "")
                ElseIf rbicpeningrpt.Checked = True Then
                    cn1.Execute("Delete From R_Set1 where ReportName='ICPendRpt'")
                    Inst_RSet1("LedNme", "PARTY NAME", 28, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ICPendRpt", "N", "")
                    Inst_RSet1("MinNo", "MIN NO", 15, 2, "T", "L", 1, "", "", "", "", "", "N", "", "", "ICPendRpt", "N", "")
                    Inst_RSet1("MINDt", "MIN DATE", 8, 3, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "ICPendRpt", "N", "")
                    Inst_RSet1("MINType", "MIN TYPE", 4, 4, "T", "L", 1, "", "", "", "", "", "N", "", "", "ICPendRpt", "N", "")
                    Inst_RSet1("IntiNo", "INTIMATION NO.", 10, 5, "T", "L", 1, "", "", "", "", "", "N", "", "", "ICPendRpt", "N", "")
                End If
                If rbicrpt.Checked = True Then
                    ' The layout is read in AutoNo order, so the insert order above sets the
                    ' column order.
                    sql = "select * from R_Set1 where ReportName='ICRpt' order By AutoNo"
                ElseIf rbicpeningrpt.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='ICPendRpt' order By AutoNo"
                End If
                rs1.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                ' With no layout rows both recordsets are closed and nothing is printed.
                If rs1.EOF Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    rs1.Close()
                    rs.Close()
                    Exit Sub
                End If
                ' This option only shows a message; both recordsets are still closed below.
                If rbicclearrpt.Checked = True Then
                    MsgBox("Under Construction...", MsgBoxStyle.OkOnly, MsgTitle)
                Else
                    ' The layout recordset must be handed to ks002Lib before any of the export
                    ' calls use it.
                    ks002Lib.Set_Repot_Format(rs1)
                    iERepoFileName = "C:\temp1\2.html"
                    ' The server time is fetched again so the print-out stamp in t3 reflects this
                    ' moment rather than form load.
                    ServerDate()
                    If ComboBox1.Text = "WIN" Then
                        t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                        ks002Lib.HTML_Export(rs, iERepoFileName, t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
                        FrmBrowser.PL = "L"
                        FrmBrowser.Show()
                    ElseIf ComboBox1.Text = "DOS" Then
                        t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                        ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                        Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt" & "," & "" & "," & "" & "," & "0")

                    ElseIf ComboBox1.Text = "EXCEL" Then
                        t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                        ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
                    End If
                End If
                ' Both recordsets are closed here whatever the combo text; a value other than WIN,
                ' DOS or EXCEL produces no output.
                rs.Close()
                rs1.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each paint handler delegates to a shared repaint helper for its own control.
    ''' </summary>
    Private Sub Frm_ICReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
   
End Class
End Namespace
