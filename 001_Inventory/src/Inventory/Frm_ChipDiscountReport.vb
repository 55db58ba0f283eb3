' Builds a report of item issues within a date range, with each item's chips discount, and outputs
' it in one of three forms. On load the form fills the date pickers from the globals fromdate,
' todate and ServerDateTime, and it shows the user's rights as letters. btnprint_Click reads the
' company name and runs the grouped issue query. It then makes sure the R_Set1 column layout for
' Rpt_chipsDisc exists and passes that layout to ks002Lib.Set_Repot_Format. Finally it exports the
' rows through ks002Lib as HTML, text or Excel, as chosen in ComboBox1. The fields t1 to t5 carry
' the report header lines into those export calls.
Namespace Inventory
Public Class Frm_ChipDiscountReport
    Dim t1, t2, t3, t4, t5 As String
    Dim i, j As Integer
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim URights As Module1.URR
    Private Sub Frm_ChipDiscountReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rt1 As String
        ' When the server clock falls inside fromdate..todate, the "to" picker takes the server
        ' time so the default range ends today. Otherwise the whole range is shown. Example: with
        ' a range of 01/04..31/03 and a server date of 15/06, the pickers show 01/04..15/06.
        If ServerDateTime >= fromdate And ServerDateTime <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If
        ' Rights are shown as letters in the fixed order A, E, D, F, V, P. A user with only Add
        ' and Printing set to 1 sees "AP".
        rt1 = ""
        If URights.Add = 1 Then rt1 = rt1 & "A"
        If URights.Edit = 1 Then rt1 = rt1 & "E"
        If URights.Del = 1 Then rt1 = rt1 & "D"
        If URights.Fshow = 1 Then rt1 = rt1 & "F"
        If URights.VEIW = 1 Then rt1 = rt1 & "V"
        If URights.Printing = 1 Then rt1 = rt1 & "P"
        LblRight.Text = rt1

        ' WIN is the default output, which is the HTML branch of btnprint_Click.
        ComboBox1.SelectedItem = "WIN"
        ' These settings tell the item-name box which query fills its list, and which table and
        ' field it draws from. Only items with Data = 'ITM' are offered.
        Gridtxtitmnm.DbQuery = "Select ItemNmE FROM MstItm where Data = 'ITM'  order by ItemNmE"
        Gridtxtitmnm.fieldnm = "ItemNmE"
        Gridtxtitmnm.TabNm = "MstItm"

    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        frmset(Me)

    End Sub

    Private Sub btnprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint.Click
        Dim rsTmp1 As New ADODB.Recordset
        Dim rsTmp11 As New ADODB.Recordset
        Dim fdate, tdate, selStr As String

        ' Both dates become dd/mmm/yyyy text, used in the BETWEEN clause below and in the header
        ' line t2.
        fdate = Microsoft.VisualBasic.Compatibility.VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        tdate = Microsoft.VisualBasic.Compatibility.VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")

        Dim cwhere As String = ""
        Dim SelfieldNm As String = ""

        ' t4 and t5 are cleared on each run, so no earlier header text reaches the exports.
        t4 = ""
        t5 = ""
        ' With the item filter on, an empty name stops the report before any query runs.
        If chkitmnm.Checked = True Then
            If Gridtxtitmnm.TextBox1.Text = "" Then
                MsgBox("Please Enter The Item Name !", MsgBoxStyle.OkOnly, MsgTitle)
                Gridtxtitmnm.TextBox1.Focus()
                Exit Sub
            End If
        End If
        ' Only the first MstCmp row is used. Its CmpNme becomes header line t1, and an empty table
        ' ends the report.
        selStr = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        rsTmp1.Open(selStr, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        t2 = "DATE : " + fdate + " TO " + tdate + ""
        If rsTmp1.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rsTmp1.Close()
            Exit Sub
        End If
        t1 = rsTmp1("CmpNme").Value
        rsTmp1.Close()
        If chkitmnm.Checked = True Then
            If Gridtxtitmnm.TextBox1.Text.Trim <> "" Then
                ' Single quotes in the name are doubled so the name stays one SQL string literal.
                cwhere = " and mstitm.itemnme='" & Replace(Gridtxtitmnm.TextBox1.Text.Trim, "'", "''") & "' "
            End If
        End If

        selStr = ""
        ' Rows are grouped by item, rate, discount and issue date, so one item issued at two rates
        ' on the same day gives two rows. Amt adds the discount to the rate before multiplying: 10
        ' units at rate 5.00 with discount 0.50 give 55.00.
        selStr = " SELECT MstItm.ItemNo AS [No], MstItm.ItemNmE AS Name, ISNULL(SUM(TrnSubIssueL.Issue), 0) AS Qty, "
        selStr = selStr & " TrnSubIssueL.Prate AS Rate, ISNULL(TrnMINL.Chips_Disc, 0) AS Disc, "
        selStr = selStr & " SUM(TrnSubIssueL.Issue * (TrnSubIssueL.Prate + ISNULL(TrnMINL.Chips_Disc, 0))) AS Amt, TrnIssue.IssueDt AS [Date]"
        selStr = selStr & " FROM  TrnIssue INNER JOIN"
        selStr = selStr & " MstItm INNER JOIN"
        selStr = selStr & " TrnSubIssueL ON MstItm.CdItem = TrnSubIssueL.CdItem ON TrnIssue.EntNo = TrnSubIssueL.EntNo INNER JOIN"
        selStr = selStr & " TrnMINL ON TrnSubIssueL.MINNo = TrnMINL.EntNo AND TrnSubIssueL.CdItem = TrnMINL.CdItem AND "
        selStr = selStr & " TrnSubIssueL.PONOSEREIS = TrnMINL.CdPONo"

        selStr = selStr & " where TrnIssue.issuedt between '" & fdate & "' and '" & tdate & "' "

        If chkitmnm.Checked = True And Gridtxtitmnm.TextBox1.Text <> "" And cwhere.Trim <> "" Then
            selStr = selStr & cwhere.ToString
        End If

        ' Only issues whose IsEditDel flag is 'C' are counted.
        selStr = selStr & " AND TrnIssue.IsEditDel = 'C'"
        selStr = selStr & " GROUP BY MstItm.ItemNo, MstItm.ItemNmE, TrnSubIssueL.Prate, TrnMINL.Chips_Disc, TrnIssue.IssueDt"
        selStr = selStr & " ORDER BY TrnIssue.IssueDt"

        rsTmp1.Open(selStr, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rsTmp1.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rsTmp1.Close()
            Exit Sub
        End If
        ' Layout rows for this report are deleted first. The block below inserts the seven column
        ' definitions whenever the read on connection cn finds no row.
        cn1.Execute("Delete From R_Set1 where ReportName='Rpt_chipsDisc'")

        selStr = "select * from R_Set1 where ReportName='Rpt_chipsDisc'"
        ' Closing and reopening cn discards the reader dr left open by an earlier click, since the
        ' connection must be free before a new reader can run on it.
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(selStr, cn)
        dr = cmd.ExecuteReader
        If dr.Read Then
        Else
            ' Each layout row is keyed by a column alias of the issue query (No, Name, Qty, Rate,
            ' Disc, Amt, Date) and gives that column's heading.
            Inst_RSet1("No", "ITEM NO", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "Rpt_chipsDisc", "N", "")
            Inst_RSet1("Name", "ITEM NAME", 25, 2, "T", "L", 1, "", "", "", "", "", "N", "", "", "Rpt_chipsDisc", "N", "")
            Inst_RSet1("Qty", "QUANTITY", 12, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Rpt_chipsDisc", "N", "")
            Inst_RSet1("Rate", "RATE", 12, 7, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "Rpt_chipsDisc", "N", "")
            Inst_RSet1("Disc", "DISCOUNT", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "Rpt_chipsDisc", "N", "")
            Inst_RSet1("Amt", "Amount", 12, 1, "N", "R", 1, "0.00", "", "", "Y", "", "Y", "", "", "Rpt_chipsDisc", "N", "")
            Inst_RSet1("Date", "Date", 12, 1, "D", "L", 1, "DD/MM/YYYY", "", "", "", "", "", "", "", "Rpt_chipsDisc", "N", "")
        End If

        ' Layout rows are read back in AutoNo order and passed to Set_Repot_Format before any
        ' export.
        selStr = "select * from R_Set1 where ReportName='Rpt_chipsDisc' order By AutoNo "
        rsTmp11.Open(selStr, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rsTmp11.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rsTmp11.Close()
            rsTmp1.Close()
            Exit Sub
        End If
        ks002Lib.Set_Repot_Format(rsTmp11)
        iERepoFileName = "C:\temp1\2.html"
        ServerDate()
        ' ComboBox1 chooses the output. WIN writes C:\temp1\2.html and shows FrmBrowser. DOS
        ' writes C:\temp1\2.txt and starts dpnt.exe on that file. EXCEL exports directly. Any
        ' other text produces no output, but both recordsets are still closed.
        If ComboBox1.Text = "WIN" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.HTML_Export(rsTmp1, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", , , , 8, "L")
            FrmBrowser.PL = "L"
            FrmBrowser.Show()
        ElseIf ComboBox1.Text = "DOS" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Text_Rpt(rsTmp1, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            Dim strsl As String
            strsl = "C:\Temp1\2.txt"
            Dim v As Integer
            v = Shell("C:\Temp1\dpnt.exe " & strsl & ",,,0", vbNormalFocus)
        ElseIf ComboBox1.Text = "EXCEL" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Excel_Export(rsTmp1, , t1, t2, t3, t4, t5, "L", , , , , , , , 1)
        End If
        rsTmp1.Close()
        rsTmp11.Close()
    End Sub

    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The form and both panels are redrawn through shared helpers on each paint.
    ''' </summary>
    Private Sub Frm_ChipDiscountReport_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    ''' <summary>
    ''' Checking the box clears, enables and focuses the item box. Unchecking disables it and calls
    ''' its gridvis.
    ''' </summary>
    Private Sub chkitmnm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitmnm.CheckedChanged
        If chkitmnm.Checked = True Then
            Gridtxtitmnm.Enabled = True
            Gridtxtitmnm.TextBox1.Text = ""
            Gridtxtitmnm.Focus()
        Else
            Gridtxtitmnm.Enabled = False
            Gridtxtitmnm.gridvis()
        End If
    End Sub
End Class
End Namespace
