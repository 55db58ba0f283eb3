' Windows form that builds a work-order report from order headers, order lines, departments and
' ledger parties, filtered by date range, completion status and optional party, department and
' minimum-amount filters. Load wires the two lookup boxes to their source queries, sets the
' default date range and shows the user's rights for this report as letters. The checkbox handlers
' only enable or clear their filter inputs; btnprint1_Click reads them all at once. Printing reads
' the company name, runs the filtered query, rebuilds the column layout rows for "WORpt" in
' R_Set1, then exports through ks002Lib as HTML, text or Excel.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.Compatibility.VB6

Imports System.Drawing.Printing
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports KS002

Namespace Inventory
Public Class NewWorkOrderRpt

    Dim t1, t2, t3, t4, t5 As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim i, j As Integer
    Dim hfqry, sql11 As String

    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String

    Dim sql1 As String
    Dim URights As URR

    Private Sub NewWorkOrderRpt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call condb()
        Call ServerDate()

        GridtxtParty.DbQuery = "Select LedNme from MstLedger order by LedNme"
        GridtxtParty.fieldnm = "LedNme"
        GridtxtParty.TabNm = "MstLedger"


        GridtxtDep.TabNm = "MstGen"
        GridtxtDep.fieldnm = "name"
        GridtxtDep.DbQuery = "select DISTINCT name from mstgen where mstname='DEPARTMENT' and name<>'NONE' order by name"


        ' If the current moment lies inside the fromdate–todate period, the range ends at the
        ' server's date; otherwise the whole period is shown.
        If Now >= fromdate And Now <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If

        ComboBox1.SelectedIndex = 0
        rball.Checked = True
        ' Each right equal to 1 adds one letter in a fixed order, so a user with only Add and
        ' Printing sees "AP".
        Call Get_Right(UserCode, CLng(MDIParent1.WorkOrderReportToolStripMenuItem1.Tag), branch, 1, URights)
        Dim S As String = ""
        If URights.Add = 1 Then S &= "A"
        If URights.Edit = 1 Then S &= "E"
        If URights.Del = 1 Then S &= "D"
        If URights.Fshow = 1 Then S &= "F"
        If URights.VEIW = 1 Then S &= "V"
        If URights.Printing = 1 Then S &= "P"
        LblRight.Text = S
    End Sub


    ''' <summary>
    ''' j is reset before InitializeComponent, and frmset runs only after the controls exist.
    ''' </summary>
    Sub New()
        j = 0
        InitializeComponent()
        Call frmset(Me)
    End Sub

    ''' <summary>
    ''' The filter text is cleared on both check and uncheck, so an unchecked department never
    ''' carries an old value into the next print.
    ''' </summary>
    Private Sub ChkDepartment_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkDepartment.CheckedChanged
        If ChkDepartment.Checked = True Then
            GridtxtDep.Enabled = True
            GridtxtDep.TextBox1.Text = ""
            GridtxtDep.Focus()
            GridtxtDep.gridvis()
        Else
            GridtxtDep.Enabled = False
            GridtxtDep.TextBox1.Text = ""
            GridtxtDep.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the department filter, for the party lookup box.
    ''' </summary>
    Private Sub ChkPartyNm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPartyNm.CheckedChanged
        If ChkPartyNm.Checked = True Then
            GridtxtParty.Enabled = True
            GridtxtParty.TextBox1.Text = ""
            GridtxtParty.Focus()
            GridtxtParty.gridvis()
        Else
            GridtxtParty.Enabled = False
            GridtxtParty.TextBox1.Text = ""
            GridtxtParty.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' Clearing TxtAmount when unchecked keeps a stale threshold out of view.
    ''' </summary>
    Private Sub ChkAmount_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkAmount.CheckedChanged
        If ChkAmount.Checked = True Then
            TxtAmount.Enabled = True
            TxtAmount.Text = ""
            TxtAmount.Focus()

        Else
            TxtAmount.Enabled = False
            TxtAmount.Text = ""
        End If
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        Dim sdate, edate As String
        Dim statusFilter As String = ""

        Dim rs As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        Dim rs11 As New ADODB.Recordset

        ' Both bounds go into a BETWEEN clause, which includes both the start and end dates.
        sdate = Support.Format(dtpickerfrom.Value.ToString, "dd/mmm/yyyy")
        edate = Support.Format(dtpickerto.Value.ToString, "dd/mmm/yyyy")

        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        rs1.Open(sql, cn1, 1, 1)
        t2 = "Date: " & sdate & ""
        t3 = "System Date Time : " & Date.Now
        t5 = "Work Order Report"

        ' Without a company row the report stops here, before the order query runs.
        If rs1.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs1.Close()
        Else
            t1 = rs1.Fields("CmpNme").Value
            rs1.Close()
            ' Pending needs both actual dates empty and cleared needs both set, so an order with
            ' only one actual date appears only under All.
            If rball.Checked = True Then
                statusFilter = " "
            ElseIf rbpending.Checked = True Then
                statusFilter = " and Actualsdt is null and Actualedt is null "
            ElseIf rbclear.Checked = True Then
                statusFilter = " and Actualsdt is not null and Actualedt is not null"
            End If

            sql = "SELECT     TrnTender.OrderNo, TrnTender.OrderDt, MstGen.Name, MstLedger.LedNmE, TrnTenderL.NmOWork, TrnTenderL.Amount"
            sql = sql & " FROM TrnTender INNER JOIN"
            sql = sql & " TrnTenderL ON TrnTender.Entno = TrnTenderL.Entno INNER JOIN"
            sql = sql & " MstGen ON TrnTender.CdDepartment = MstGen.MstID INNER JOIN"
            sql = sql & " MstLedger ON TrnTender.CdLed = MstLedger.CdLed"
            ' The MstName condition limits the department join to DEPARTMENT rows of MstGen.
            sql = sql & " WHERE TrnTender.IsEditDel = 'c' AND MstGen.MstName = 'DEPARTMENT'"
            sql = sql & " and TrnTender.OrderDt between '" & sdate & "' and '" & edate & "'"
            sql = sql & statusFilter.ToString
            If ChkPartyNm.Checked = True Then
                ' Single quotes are doubled so a name containing an apostrophe stays inside the
                ' SQL string literal.
                sql = sql & " and MstLedger.LednmE='" & Replace(GridtxtParty.TextBox1.Text, "'", "''") & "'"
            End If
            If ChkDepartment.Checked = True Then
                sql = sql & " and MstGen.Name='" & Replace(GridtxtDep.TextBox1.Text, "'", "''") & "'"
            End If
            If ChkAmount.Checked = True Then
                ' The threshold is tested against the order's Totamt, not the line Amount, so with
                ' Totamt 5000 split into lines of 3000 and 2000 and a threshold of 4000, both
                ' lines are listed.
                sql = sql & " and TrnTender.Totamt>='" & Replace(TxtAmount.Text, "'", "''") & "'"
            End If
            rs.Open(sql, cn1, 1, 1)

            If rs.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()
            Else
                ' Old layout rows for this report are removed first, so the check below starts
                ' from an empty layout on the database that cn1 reaches.
                cn1.Execute("Delete From R_Set1 where ReportName='WORpt'")

                'Generate R_Set1 Table Records
                sql = "select * from R_Set1 where ReportName='WORpt'"
                ' Close followed by Open leaves cn open whatever its earlier state was.
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                dr = cmd.ExecuteReader
                If dr.Read = True Then
                Else
                    ' The five rows are inserted in display order, and the Autono ordering used
                    ' below reads them back in that same order as the report's columns.
                    Inst_RSet1("OrderNo", "OrderNo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORpt", "N", "")
                    Inst_RSet1("OrderDt", "OrderDt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "WORpt", "N", "")
                    Inst_RSet1("LedNmE", "Party Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORpt", "N", "")
                    Inst_RSet1("NmOWork", "Name Of Work", 40, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORpt", "N", "")
                    Inst_RSet1("Amount", "Amount", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "WORpt", "N", "")
                End If

                sql = "select * from R_Set1 where reportName='WORpt' order by Autono"
                rs1.Open(sql, cn1, 1, 1)
                If rs1.EOF = True Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    rs1.Close()
                    rs.Close()
                Else

                    ' The layout must be applied before any export, because the exporters receive
                    ' only the data recordset rs.
                    ks002Lib.Set_Repot_Format(rs1)
                    iERepoFileName = "C:\temp1\2.html"
                    Call ServerDate()
                    ' ComboBox1 is set to its first entry at load; if its text matches none of the
                    ' three modes, nothing is exported but both recordsets are still closed.
                    If ComboBox1.Text = "WIN" Then
                        t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                        ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
                        FrmBrowser.PL = "L"
                        FrmBrowser.Show()
                    ElseIf ComboBox1.Text = "DOS" Then
                        t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                        ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                        ' The text file path is passed to an external program as its argument,
                        ' followed by the extra fields ",,,0".
                        System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
                    ElseIf ComboBox1.Text = "EXCEL" Then
                        t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                        ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
                    End If

                    ' Both recordsets are closed only after the export has read them.
                    rs.Close()
                    rs1.Close()
                End If
            End If
        End If

    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each panel's Paint handler passes its own panel to GropboxRePaint.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Call GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        Call GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        Call GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        Call GropboxRePaint(Panel2)
    End Sub

End Class
End Namespace
