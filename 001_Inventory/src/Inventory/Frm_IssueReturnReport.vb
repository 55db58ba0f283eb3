' Builds a branch-scoped issue-return report for a chosen date range and an optional item name,
' then passes the rows to a report library as HTML, plain text or Excel. On load the form sets the
' date pickers, feeds the item lookup its query, restores the output type from an INI file, and
' turns the user's rights into a letter string and the print button's state. The print handler
' reads the company name, builds a filter clause, runs the main ADO query, and seeds the R_Set1
' column layout through a separate SqlClient connection. It then reads that layout back in order
' before exporting. Every change of output type is written back to the INI file at once.
Imports System.Data.SqlClient
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Public Class Frm_IssueReturnReport
    ''' <summary>
    ''' These hold the report header lines: t1 the company name, t2 the date range, t3 the print
    ''' time and t5 the title.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim i As Integer
    Dim j As Integer = 0
    ''' <summary>
    ''' Holds the WHERE clause; it is reset to empty at the start of each print.
    ''' </summary>
    Private hfqry As String
    Private sql11 As String
    ''' <summary>
    ''' The INI file where the chosen output type is kept between sessions.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    Dim URights As URR
    Private Sub Frm_IssueReturnReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ServerDate()
        ' When the current time lies inside the fromdate..todate period, the end picker shows
        ' today's server date; otherwise both pickers show the period bounds.
        If Now() >= fromdate And Now() <= todate Then
            dtpickerfrom.Text = fromdate : dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate : dtpickerto.Text = todate
        End If
        gridtxtitemnm.Enabled = True
        gridtxtitemnm.TextBox1.Focus()
        gridtxtitemnm.gridvis()
        gridtxtitemnm.DbQuery = "select ItemNmE From MstItm where Data='ITM' order by ItemNmE" : gridtxtitemnm.fieldnm = "ItemNmE" : gridtxtitemnm.TabNm = "MstItm"

        ' An empty or missing entry falls back to WIN; any other stored text, such as DOS or
        ' EXCEL, is shown as is and picks that branch when printing.
        sValue = INIRead(sPath, "ISSRET_RPT_Type", "ISSRET RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If

        ' Get_Right fills URights for this menu item's Tag and the branch. The letters are
        ' appended in a fixed order, so Add plus Printing gives "AP".
        Get_Right(UserCode, MDIParent1.IssueReturnReportToolStripMenuItem.Tag, Module1.branch, 1, URights)
        Dim rights As String = ""
        If URights.Add = 1 Then
            rights = rights & "A"
        End If
        If URights.Edit = 1 Then
            rights = rights & "E"
        End If
        If URights.Del = 1 Then
            rights = rights & "D"
        End If
        If URights.Fshow = 1 Then
            rights = rights & "F"
        End If
        If URights.VEIW = 1 Then
            rights = rights & "V"
        End If
        If URights.Printing = 1 Then
            rights = rights & "P"
        End If
        LblRight.Text = rights
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If URights.Edit = 0 And URights.Add = 0 Then
            Exit Sub
        End If
    End Sub

    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            ' Storing WIN for a cleared box matches the fallback used on load. This handler also
            ' fires when Load sets the text, so the INI value is rewritten then.
            INIWrite(sPath, "ISSRET_RPT_Type", "ISSRET RPT Type", "WIN")
        Else
            INIWrite(sPath, "ISSRET_RPT_Type", "ISSRET RPT Type", ComboBox1.Text)
        End If
    End Sub

    Private Sub Frm_IssueReturnReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub
    Private Sub TabPage1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage1.Paint
        GropboxRePaint(TabPage1)
    End Sub
    Private Sub TabPage2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage2.Paint
        GropboxRePaint(TabPage2)
    End Sub
    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub
    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Rights are checked again at click time, so a zero Printing flag stops the report even if
        ' the button was reached.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then Exit Sub
        gridtxtitemnm.gridvis()
        Dim rslt As New ADODB.Recordset
        Dim rslttpm As New ADODB.Recordset
        hfqry = ""
        ' frmdt takes the end picker and todt the start picker. Both become
        ' day/abbreviated-month/four-digit-year text for the SQL literals.
        Dim frmdt As String = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        Dim todt As String = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        rslt.Open(sql, cn1, 1, 1)
        t2 = "DATE : " & todt & " TO " & frmdt & ""

        ' An empty MstCmp table stops the report, because t1 needs the company name.
        If rslt.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rslt.Close()
            Exit Sub
        End If
        t1 = rslt.Fields("CmpNme").Value
        rslt.Close()
        ' hfqry is always empty at this point, so the WHERE branch is the one taken whenever both
        ' pickers have text.
        If Not dtpickerto.Text = "" And Not dtpickerfrom.Text = "" Then
            If hfqry = "" Then
                hfqry = " where TrnReturn.retdt between '" & todt & "' and '" & frmdt & "'"
            Else
                hfqry = hfqry & " and TrnReturn.retdt between '" & todt & "' and '" & frmdt & "'"
            End If
        End If
        If Not gridtxtitemnm.TextBox1.Text = "" Then
            ' This appends with "And", so it relies on the date clause being present. Single
            ' quotes are doubled, so O'Ring becomes O''Ring.
            hfqry = hfqry & " And MstItm.ItemNmE = '" & Replace(gridtxtitemnm.TextBox1.Text, "'", "''") & "'"
        End If
        If rbissretheader.Checked = True Then
            t5 = "Issue Return Report"
            ' LTRIM(STR(...)) strips the padding STR adds, so a series and number join as
            ' "series-number" for both the return and the issue.
            sql = "SELECT TrnReturn.Series + '-' + LTRIM(STR(TrnReturn.RetNo)) As RetNo1, TrnReturn.RetDt, TrnIssue.Series + '-' + LTRIM(STR(TrnIssue.CdIssueNo)) As IssNo, MstItm.ItemNo, MstItm.ItemNmE, " _
            & " TrnReturnL.Unit, TrnReturnL.RetQty, TrnReturnL.Amount, MstGen.Name AS CostHead,TrnReturn.RetNo" _
            & " FROM TrnReturn INNER JOIN TrnReturnL ON TrnReturn.EntNo = TrnReturnL.EntNo INNER JOIN TrnIssue ON TrnReturn.IssNo = TrnIssue.EntNo INNER JOIN MstItm ON TrnReturnL.CdItem = MstItm.CdItem INNER JOIN MstGen ON TrnReturnL.CostHead = MstGen.MstID "
            ' Rows are kept only for entries marked 'C', the current branch, COST HEAD master rows
            ' and positive return quantities. They are ordered by date, number and AutoNo.
            sql = sql & hfqry & " AND TrnReturn.IsEditDel = 'C' AND TrnReturn.Branch = '" & Module1.branchno.ToString & "' AND MstGen.MstName = 'COST HEAD' AND TrnReturnL.RetQty > 0  ORDER BY TrnReturn.RetDt, TrnReturn.RetNo, TrnReturn.AutoNo"
        End If
        rslt.Open(sql, cn1, 1, 1)
        If rslt.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rslt.Close()
            Exit Sub
        End If
        If rbissretheader.Checked = True Then
            ' The layout rows are deleted just before the check, so the reader normally finds none
            ' and the nine column definitions are inserted fresh on each print.
            cn1.Execute("Delete From R_Set1 where ReportName='IssRetHdr'")
            sql = "select * from R_Set1 where ReportName='IssRetHdr'"
            ' Closing before opening leaves cn in the open state whatever state it was in before.
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            dr = cmd.ExecuteReader
            If dr.Read = True Then
            Else
                ' Each call defines one report column for IssRetHdr. Text columns use "T" with
                ' left alignment. RetQty and Amount use "N" with right alignment and the "0.00"
                ' format.
                Inst_RSet1("RetNo1", "RetNo", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IssRetHdr", "Y", "RetNo1")
                Inst_RSet1("RetDt", "Ret Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "IssRetHdr", "N", "")
                Inst_RSet1("IssNo", "IssNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IssRetHdr", "", "")
                Inst_RSet1("ItemNo", "ItemNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IssRetHdr", "N", "")
                Inst_RSet1("ItemNmE", "Item Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IssRetHdr", "N", "")
                Inst_RSet1("Unit", "Unit", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IssRetHdr", "N", "")
                Inst_RSet1("RetQty", "RetQty.", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "IssRetHdr", "N", "")
                Inst_RSet1("Amount", "Amount", 10, 1, "N", "R", 1, "0.00", "", "", "Y", "", "Y", "", "", "IssRetHdr", "N", "")
                Inst_RSet1("CostHead", "CostHead", 20, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IssRetHdr", "N", "")
            End If
            dr.Close()
            cn.Close()
        End If
        If rbissretheader.Checked = True Then
            ' Ordering by AutoNo returns the columns in the order they were inserted.
            sql = "select * from R_Set1 where ReportName='IssRetHdr' order By AutoNo"
        End If
        rslttpm.Open(sql, cn1, 1, 1)
        If rslttpm.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rslttpm.Close() : rslt.Close() : Exit Sub
        End If
        ' The layout must be loaded before any export call, since the exports receive only the
        ' data recordset.
        ks002Lib.Set_Repot_Format(rslttpm)
        ' Calling ServerDate refreshes ServerDateTime for the print-time line in t3.
        iERepoFileName = "C:\temp1\2.html" : Call ServerDate()
        ' Any output type other than WIN, DOS or EXCEL produces no output; the recordsets are
        ' still closed below.
        If ComboBox1.Text = "WIN" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.HTML_Export(rslt, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
            FrmBrowser.PL = "L"
            FrmBrowser.Show()
        ElseIf ComboBox1.Text = "DOS" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Text_Rpt(rslt, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            ' The text report is written first and then handed to dpnt.exe, with the file path in
            ' its argument string.
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
        ElseIf ComboBox1.Text = "EXCEL" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Excel_Export(rslt, "ret.xlsx", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
        End If
        rslt.Close()
        rslttpm.Close()
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
    Private Sub rbissretheader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbissretheader.CheckedChanged
        gridtxtitemnm.TextBox1.Focus()
    End Sub
    Private Sub gridtxtitemnm_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtitemnm.KeyPress
        ' Enter (code 13) moves focus to the print button and sends Tab. Setting e.Handled stops
        ' the key reaching the lookup box.
        If Asc(e.KeyChar) = 13 Then
            btnprint1.Focus()
            SendKeys.Send("{tab}")
            e.Handled = True
        End If
        btnprint1.Show()
    End Sub
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        ' frmset runs after InitializeComponent, so the form's controls already exist when it is
        ' applied.
        frmset(Me)
    End Sub
End Class
End Namespace
