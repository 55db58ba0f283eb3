' Sets up the issue report form and holds sumcost, the helper for the three consumption reports.
' On load it reads settings from MstProperty and an INI file, and points each lookup grid at its
' master list. It also sets the date range and print rights, and copies cost heads from TrnIssueL
' down to TrnSubIssueL. sumcost first totals the amount, then builds a grouped query whose
' percentage column divides by that total. It leaves that query in sql for the print handler to
' open.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_IssueReport
    Inherits System.Windows.Forms.Form

    Dim j As Integer = 0
    ''' <summary>
    ''' INI file read at load for the output type and the moving-issue thresholds.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"

    Private Sub Frm_IssueReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sql = "Select ProValN FROM MstProperty WHERE ProForm = 'windows' AND ProNm = 'engineering' and ProDsp='LN'"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        ' enggoff is set only when the property row exists. Otherwise it keeps its previous value.
        If dr.Read Then
            enggoff = Convert.ToInt16(dr.GetDouble(0))
        End If
        ServerDate()

        ' Each lookup's LIKE prefix comes from the box's text at the moment Load runs, so it is
        ' fixed in the query at that point.
        GridtxtitemGroup.DbQuery = "select TOP 100 Name,MstID from MstGen where MstName ='ITEM GROUP' and Name like '" & GridtxtitemGroup.TextBox1.Text & "%' order by Name"
        GridtxtitemGroup.fieldnm = "Name"
        GridtxtitemGroup.TabNm = "MstGen"

        gridtxtitemnm.DbQuery = "Select ItemNmE FROM MstItm where Data = 'ITM'  order by ItemNmE"
        gridtxtitemnm.fieldnm = "ItemNmE"
        gridtxtitemnm.TabNm = "MstItm"

        GridtxtitemCate.DbQuery = "select Name,MstID from MstGen Where MstName='ITEM CATEGORY' and Name like '" & GridtxtitemCate.TextBox1.Text & "%' order by Name"
        GridtxtitemCate.fieldnm = "Name"
        GridtxtitemCate.TabNm = "MstGen"

        GridtxtCostHd.DbQuery = "select name,mstId from mstgen where mstName='COST HEAD' and name like '" & GridtxtCostHd.TextBox1.Text & "%' order by name"
        GridtxtCostHd.fieldnm = "Name"
        GridtxtCostHd.TabNm = "MstGen"

        GridtxtIssHd.DbQuery = "select name from mstgen where mstname='Issue head' and name like '" & GridtxtIssHd.TextBox1.Text & "%' order by name"
        GridtxtIssHd.fieldnm = "name"
        GridtxtIssHd.TabNm = "mstgen"

        GridtxtDept.DbQuery = "select name,mstId from mstgen where mstName='department' and name like '" & GridtxtDept.TextBox1.Text & "%' order by name"
        GridtxtDept.fieldnm = "name"
        GridtxtDept.TabNm = "mstgen"

        ' When the current time falls inside fromdate..todate, the range ends at the server date.
        ' Otherwise it spans the whole period.
        If Now >= fromdate And Now <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If

        GridtxtcostHead.Enabled = False
        GridtxtcostHead.DbQuery = "SELECT Name FROM MstGen WHERE MstName = 'COST HEAD' order by Name"
        GridtxtcostHead.fieldnm = "Name"
        GridtxtcostHead.TabNm = "MstGen"

        ' A missing type defaults to WIN. A slow bound that is not positive becomes 1, and a
        ' non-moving bound that is not positive becomes 0.
        sValue = INIRead(sPath, "IND_RPT_Type", "INDENT RPT Type", "") : If sValue = "WIN" Then ComboBox1.Text = "WIN" Else If sValue = "" Then ComboBox1.Text = "WIN" Else ComboBox1.Text = sValue
        sValue = INIRead(sPath, "Move_Slow", "Move Slow", "") : If Val(sValue) > 0 Then txtSlow2.Text = sValue Else txtSlow2.Text = "1"
        sValue = INIRead(sPath, "Move_Non", "Move Non", "") : If Val(sValue) > 0 Then txtNon1.Text = sValue Else txtNon1.Text = "0"

        Get_Right(UserCode, MDIParent1.IssueReportToolStripMenuItem.Tag, branch, 1, URights)
        Dim bt As String
        bt = ""
        ' Each granted right adds one letter in a fixed order. Add, View and Print give "AVP".
        If URights.Add = 1 Then
            bt = bt & "A"
        End If
        If URights.Edit = 1 Then
            bt = bt & "E"
        End If
        If URights.Del = 1 Then
            bt = bt & "D"
        End If
        If URights.Fshow = 1 Then
            bt = bt & "F"
        End If
        If URights.VEIW = 1 Then
            bt = bt & "V"
        End If
        If URights.Printing = 1 Then
            bt = bt & "P"
        End If
        LblRight.Text = bt
        ' The button is disabled without the print right, and the print handler checks the same
        ' right again.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If Get_Property("ISSUE", "CHIPS_DISC", "0") = 1 Then
            ChkAplDisc.Visible = True
        Else
            ChkAplDisc.Visible = False
        End If

        pnlMoving.Visible = False
        ' When enggoff is 1, the moving-issue option keeps its designer visibility.
        If enggoff = 1 Then
        Else
            rbtMovingIssue.Visible = True
        End If


        ' Runs on every load. It copies each sub-line's cost head from the TrnIssueL row with the
        ' same entry and item. A line with no match gets NULL, and more than one match makes the
        ' update fail. The report joins on TrnSubIssueL.CostHead depend on this copy.
        sql = "update trnsubissuel set CostHead=(select trnissuel.costhead from trnissuel where trnsubissuel.entno=trnissuel.entno and trnsubissuel.cditem=trnissuel.cditem) "
        cn1.Execute(sql)

        ' Defaults for the summary sort choices, which the print handler reads even while they are
        ' hidden.
        cmbItems.SelectedItem = "Item Name"
        cmbAsc.SelectedItem = "Asc"
        lblOrderBy.Visible = False
        cmbItems.Visible = False
        cmbAsc.Visible = False
    End Sub

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent, so the controls already exist.
        frmset(Me)
    End Sub

    ''' <summary>
    ''' Dis001 is the per-line rate expression and Dis001_Join the join it needs. Both are spliced
    ''' in before the hfqry field, which must start with WHERE.
    ''' </summary>
    Private Sub sumcost(Optional ByVal Dis001 As String = "", Optional ByVal Dis001_Join As String = "")
        Dim rs, rs1 As New ADODB.Recordset, costhtot, COSTH, DCT, Depttot, deptAmt, dept As Double
        If rbcostheaddeptwisecon.Checked = True Then
            costhtot = 0
            DCT = 0
            ' The WHERE fixes both MstName columns to one value each, so grouping by them gives at
            ' most one row, the grand total.
            sql = "SELECT SUM(TrnSubIssueL.Issue * " & Dis001 & ") AS Amount FROM TrnIssue INNER JOIN TrnSubIssueL ON TrnIssue.EntNo = TrnSubIssueL.EntNo INNER JOIN TrnIssueL ON TrnSubIssueL.EntNo = TrnIssueL.EntNo AND TrnSubIssueL.CdItem = TrnIssueL.CdItem INNER JOIN MstGen ON TrnIssueL.CostHead = MstGen.MstID INNER JOIN MstGen MstGen_1 ON TrnIssue.CdDept = MstGen_1.MstID " & Dis001_Join & "" & hfqry & " AND (TrnIssue.IsEditDel = 'C') AND (TrnIssue.Branchno = '" & branchno & "') AND (MstGen.MstName = 'COST HEAD') AND (MstGen_1.MstName = 'DEPARTMENT') GROUP BY MstGen.MstName, MstGen_1.MstName"
            DCT = CmdExeScalar(sql, "")

            ' Per is each group's amount times 100 over the total. A total of 2000 and a group of
            ' 500 give 25. The total uses the invariant culture so its decimal point is a dot.
            sql = "SELECT MstGen_1.Name AS Department, MstGen.Name AS CostHead, SUM(TrnSubIssueL.Issue * " & Dis001 & ") AS Amount, SUM((TrnSubIssueL.Issue * " & Dis001 & ") * 100 / " & DCT.ToString(System.Globalization.CultureInfo.InvariantCulture) & ") AS Per FROM TrnIssue INNER JOIN TrnSubIssueL ON TrnIssue.EntNo = TrnSubIssueL.EntNo INNER JOIN TrnIssueL ON TrnSubIssueL.EntNo = TrnIssueL.EntNo AND TrnSubIssueL.CdItem = TrnIssueL.CdItem INNER JOIN MstGen ON TrnIssueL.CostHead = MstGen.MstID INNER JOIN MstGen MstGen_1 ON TrnIssue.CdDept = MstGen_1.MstID " & Dis001_Join & "" & hfqry & " AND (TrnIssue.IsEditDel = 'C')AND (TrnIssue.Branchno = '" & branchno & "') AND (MstGen.MstName = 'COST HEAD') AND (MstGen_1.MstName = 'DEPARTMENT') GROUP BY MstGen.Name, MstGen_1.Name ORDER BY MstGen_1.Name"
            ' The recordset only tests for rows. sql still holds this query for the caller.
            rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If rs.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()
                Exit Sub
            End If

        ElseIf rbcostheadwisecon.Checked = True Then
            COSTH = 0
            sql = "SELECT SUM(TrnSubIssueL.Issue * " & Dis001 & ") AS Amount FROM TrnIssue INNER JOIN TrnSubIssueL ON TrnIssue.EntNo = TrnSubIssueL.EntNo INNER JOIN TrnIssueL ON TrnSubIssueL.EntNo = TrnIssueL.EntNo AND TrnSubIssueL.CdItem = TrnIssueL.CdItem INNER JOIN MstGen ON TrnIssueL.CostHead = MstGen.MstID INNER JOIN MstGen MstGen_1 ON TrnIssue.CdDept = MstGen_1.MstID " & Dis001_Join & "" & hfqry & " AND (TrnIssue.IsEditDel = 'C') AND (TrnIssue.Branchno = '" & branchno & "') AND (MstGen.MstName = 'COST HEAD') AND (MstGen_1.MstName = 'DEPARTMENT') GROUP BY MstGen.MstName, MstGen_1.MstName"
            costhtot = CmdExeScalar(sql, "")

            sql = "SELECT MstGen.Name AS CostHead, SUM(TrnSubIssueL.Issue * " & Dis001 & ") AS Amount, SUM((TrnSubIssueL.Issue * " & Dis001 & ") * 100 / " & costhtot.ToString(System.Globalization.CultureInfo.InvariantCulture) & ") AS Per FROM TrnIssue INNER JOIN TrnSubIssueL ON TrnIssue.EntNo = TrnSubIssueL.EntNo INNER JOIN TrnIssueL ON TrnSubIssueL.EntNo = TrnIssueL.EntNo AND TrnSubIssueL.CdItem = TrnIssueL.CdItem INNER JOIN MstGen ON TrnIssueL.CostHead = MstGen.MstID INNER JOIN MstGen MstGen_1 ON TrnIssue.CdDept = MstGen_1.MstID " & Dis001_Join & "" & hfqry & " AND (TrnIssue.IsEditDel = 'C') AND (TrnIssue.Branchno = '" & branchno & "') AND (MstGen.MstName = 'COST HEAD') AND (MstGen_1.MstName = 'DEPARTMENT') GROUP BY MstGen.Name Order By MstGen.Name"
            rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If rs.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()
                Exit Sub
            End If

        ElseIf rbdeptwisecon.Checked = True Then
            Depttot = 0
            dept = 0
            ' This total takes the cost head from TrnSubIssueL.CostHead with no TrnIssueL join,
            ' while the grouped query below joins through TrnIssueL.
            sql = " SELECT     SUM(TrnSubIssueL.Issue * " & Dis001 & ") AS Amount FROM TrnIssue INNER JOIN TrnSubIssueL ON TrnIssue.EntNo = TrnSubIssueL.EntNo INNER JOIN MstGen AS MstGen_1 ON TrnIssue.CdDept = MstGen_1.MstID INNER JOIN MstGen ON TrnSubIssueL.CostHead = MstGen.MstID " & Dis001_Join & "" & hfqry & " and (MstGen.MstName = 'COST HEAD') AND (MstGen_1.MstName = 'DEPARTMENT') AND  (TrnIssue.IsEditDel = 'C') AND (TrnIssue.Branchno = '" & branchno & "')GROUP BY MstGen.MstName, MstGen_1.MstName"
            dept = CmdExeScalar(sql, "")

            sql = "SELECT MstGen_1.Name AS DEPARTMENT, SUM(TrnSubIssueL.Issue * " & Dis001 & ") AS Amount, SUM((TrnSubIssueL.Issue * " & Dis001 & ") * 100 / " & dept.ToString(System.Globalization.CultureInfo.InvariantCulture) & ") AS Per FROM TrnIssue INNER JOIN TrnSubIssueL ON TrnIssue.EntNo = TrnSubIssueL.EntNo INNER JOIN TrnIssueL ON TrnSubIssueL.EntNo = TrnIssueL.EntNo AND TrnSubIssueL.CdItem = TrnIssueL.CdItem INNER JOIN MstGen ON TrnIssueL.CostHead = MstGen.MstID INNER JOIN MstGen MstGen_1 ON TrnIssue.CdDept = MstGen_1.MstID " & Dis001_Join & "" & hfqry & " AND (MstGen.MstName = 'COST HEAD') AND (MstGen_1.MstName = 'DEPARTMENT') AND (TrnIssue.IsEditDel = 'C') AND (TrnIssue.Branchno = '" & branchno & "') GROUP BY MstGen_1.Name"

            rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If rs.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()
                Exit Sub
            End If
        End If
        ' The recordset is still open here only when a branch found rows.
        If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
    End Sub
End Class
End Namespace
