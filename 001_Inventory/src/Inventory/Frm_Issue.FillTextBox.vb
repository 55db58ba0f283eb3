' Loads one saved issue entry into the issue form for editing. filltextbox takes the entry number,
' keeps it in the class-level issuecd, and runs a chain of queries over the shared connection cn,
' command cmd and reader dr. The header fields come first, using a query chosen by the issue type
' stored in TrnIssue. The item lines then go into MSF1, the stock lots the issue drew from go into
' MSF3, and the first item's lots are recalculated into MSF2, whose totals are written back onto
' MSF1. The form caption ends up showing who saved the entry, when, and from which host, and cn is
' closed and reopened between steps so each query gets a free connection.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_Issue
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Puts the form into edit mode for entry no. The search panel is hidden, and the series, issue
    ''' number and first save button are locked so the loaded key fields stay as stored. The number
    ''' is kept in issuecd, which every query below filters on.
    ''' </summary>
    Public Sub filltextbox(ByVal no As Integer)
        issuecd = no
        panelsearch.Visible = False
        lblmode.Text = "EDIT MODE"
        lbltitle.Text = "ISSUE FORM"
        gridtxtissueseries.TextBox1.Enabled = False
        txtissueno.Enabled = False
        btnsave1.Enabled = False
        MSF2.Visible = True
        ' i and str5 hold the series and number parts of a receipt document while MSF3 is filled.
        ' issType stays empty when no TrnIssue row matches, which sends control to the final Else
        ' query.
        Dim i As String
        Dim str5 As String
        Dim issType As String = ""

        ' This first query reads only the issue type, because the type decides which header query,
        ' with which joins, can find the entry.
        sql = "SELECT IssueTyp FROM TrnIssue WHERE EntNo = '" & issuecd & "' "

        ' cn is shared, so it is opened only if a previous step left it closed; calling Open on an
        ' already open SqlConnection throws.
        If (cn.State = ConnectionState.Closed) Then
            cn.Open()
        End If

        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader

        If dr.Read Then
            issType = dr.GetString(0)
        End If
        ' Closing the reader frees cn for the header query, since one connection can't run a
        ' second reader while the first is still open.
        dr.Close()

        ' For machine issues the header must also match an equipment record whose Series, a dash
        ' and its document number equal MachineId. For example, series M with DocNo 12 matches
        ' MachineId 'M-12'. Without that record no header row is returned, and the header controls
        ' keep their previous contents.
        If issType = "MACH" Then
            cmd = New SqlCommand("SELECT dbo.TrnIssue.EntNo, dbo.TrnIssue.Series, dbo.TrnIssue.CdIssueNo, dbo.TrnIssue.IssueDt, dbo.MstGen.Name, dbo.TrnIssue.SlipNo, dbo.TrnIssue.FifoLifo, TrnIssue.MachineId, dbo.MstEmp.empnm, MstEmp_1.empnm AS Issueto, dbo.TrnIssue.Remks,dbo.TrnIssue.CdFinishGoods, TrnIssue.IssueTyp,TrnIssue.IssueHead FROM  dbo.TrnIssue INNER JOIN dbo.MstGen ON dbo.TrnIssue.CdDept = dbo.MstGen.MstID INNER JOIN dbo.MstEmp ON dbo.TrnIssue.IssueBy = dbo.MstEmp.empid INNER JOIN dbo.MstEmp MstEmp_1 ON dbo.TrnIssue.IssuetoCd = MstEmp_1.empid INNER JOIN TrnEQP ON TrnIssue.MachineId = TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) WHERE dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIssue.EntNo = '" & issuecd & "'", cn)
        ElseIf issType = "DEPT" Then
            ' Department, finished-goods and gate-pass issues share the same query text. It takes
            ' the department name from MstGen rows of kind DEPARTMENT. Because every join is
            ' INNER, a missing department or employee record returns no header row.
            cmd = New SqlCommand("SELECT TrnIssue.EntNo, TrnIssue.Series, TrnIssue.CdIssueNo, TrnIssue.IssueDt, MstGen.Name, TrnIssue.SlipNo, TrnIssue.FifoLifo, TrnIssue.MachineId, MstEmp.empnm, MstEmp_1.empnm AS Issueto, TrnIssue.Remks, TrnIssue.CdFinishGoods, TrnIssue.IssueTyp,TrnIssue.IssueHead FROM TrnIssue INNER JOIN MstGen ON TrnIssue.CdDept = MstGen.MstID INNER JOIN MstEmp ON TrnIssue.IssueBy = MstEmp.empid INNER JOIN MstEmp MstEmp_1 ON TrnIssue.IssuetoCd = MstEmp_1.empid WHERE MstGen.MstName = 'DEPARTMENT' AND TrnIssue.EntNo = '" & issuecd & "'", cn)
        ElseIf issType = "FIGD" Then
            cmd = New SqlCommand("SELECT TrnIssue.EntNo, TrnIssue.Series, TrnIssue.CdIssueNo, TrnIssue.IssueDt, MstGen.Name, TrnIssue.SlipNo, TrnIssue.FifoLifo, TrnIssue.MachineId, MstEmp.empnm, MstEmp_1.empnm AS Issueto, TrnIssue.Remks, TrnIssue.CdFinishGoods, TrnIssue.IssueTyp,TrnIssue.IssueHead FROM TrnIssue INNER JOIN MstGen ON TrnIssue.CdDept = MstGen.MstID INNER JOIN MstEmp ON TrnIssue.IssueBy = MstEmp.empid INNER JOIN MstEmp MstEmp_1 ON TrnIssue.IssuetoCd = MstEmp_1.empid WHERE MstGen.MstName = 'DEPARTMENT' AND TrnIssue.EntNo = '" & issuecd & "'", cn)
        ElseIf issType = "GTPS" Then
            cmd = New SqlCommand("SELECT TrnIssue.EntNo, TrnIssue.Series, TrnIssue.CdIssueNo, TrnIssue.IssueDt, MstGen.Name, TrnIssue.SlipNo, TrnIssue.FifoLifo, TrnIssue.MachineId, MstEmp.empnm, MstEmp_1.empnm AS Issueto, TrnIssue.Remks, TrnIssue.CdFinishGoods, TrnIssue.IssueTyp,TrnIssue.IssueHead FROM TrnIssue INNER JOIN MstGen ON TrnIssue.CdDept = MstGen.MstID INNER JOIN MstEmp ON TrnIssue.IssueBy = MstEmp.empid INNER JOIN MstEmp MstEmp_1 ON TrnIssue.IssuetoCd = MstEmp_1.empid WHERE MstGen.MstName = 'DEPARTMENT' AND TrnIssue.EntNo = '" & issuecd & "'", cn)
        Else
            ' Any other type, including an empty one, skips the department join and returns an
            ' empty string in the Name column. This keeps the column positions the same for the
            ' reader code below.
            cmd = New SqlCommand("SELECT TrnIssue.EntNo, TrnIssue.Series, TrnIssue.CdIssueNo, TrnIssue.IssueDt, '' As Name, TrnIssue.SlipNo, TrnIssue.FifoLifo, TrnIssue.MachineId, MstEmp.empnm, MstEmp_1.empnm AS Issueto, TrnIssue.Remks, TrnIssue.CdFinishGoods, TrnIssue.IssueTyp,TrnIssue.IssueHead FROM TrnIssue INNER JOIN MstEmp ON TrnIssue.IssueBy = MstEmp.empid INNER JOIN MstEmp MstEmp_1 ON TrnIssue.IssuetoCd = MstEmp_1.empid WHERE  TrnIssue.EntNo = '" & issuecd & "'", cn)

        End If

        If (cn.State = ConnectionState.Closed) Then
            cn.Open()
        End If
        dr = cmd.ExecuteReader
        ' Header columns are read by position, so they must stay in the order of the SELECT lists
        ' above. Each field is copied only when it is neither DBNull nor a single space; otherwise
        ' the control is blanked.
        If dr.Read = True Then

            If (Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) = True) Then
                txtcode.Text = dr.GetInt64(0)
            Else
                txtcode.Text = ""
            End If

            If (Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) = True) Then
                ' gridvis is called in both branches, after the text is set, so it always runs
                ' against the value just loaded.
                gridtxtissueseries.TextBox1.Text = dr.GetString(1)

                gridtxtissueseries.gridvis()
            Else
                gridtxtissueseries.TextBox1.Text = ""
                gridtxtissueseries.gridvis()

            End If

            If (Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) = True) Then
                txtissueno.Text = dr.GetInt64(2)
            Else
                txtissueno.Text = ""
            End If

            If (Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) = True) Then
                mktissuedt.Text = Format(dr.GetDateTime(3).Date, "dd/mm/yyyy")
            Else
                mktissuedt.Text = ""
            End If

            ' A department name enables the department lookup; without one the box is cleared and
            ' disabled. The query for other types returns '' rather than NULL, which passes this
            ' test, so the box is enabled with empty text.
            If (Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) = True) Then
                griddepart.TextBox1.Enabled = True
                griddepart.TextBox1.Text = dr.GetString(4)
                griddepart.gridvis()
            Else
                griddepart.TextBox1.Text = ""
                griddepart.gridvis()
                griddepart.TextBox1.Enabled = False
            End If

            If (Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) = True) Then
                txtslipno.Text = dr.GetString(5)
            Else
                txtslipno.Text = ""
            End If

            If (Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) = True) Then
                cmblifofifo.Text = dr.GetString(6)
            Else
                cmblifofifo.Text = ""
            End If

            ' The machine lookup here, and the finished-goods lookup below, follow the same rule:
            ' the box is enabled only when the entry carries a value for it.
            If (Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) = True) Then
                gridtxtmachineid.TextBox1.Enabled = True
                gridtxtmachineid.TextBox1.Text = dr.GetString(7)
                gridtxtmachineid.gridvis()
            Else
                gridtxtmachineid.TextBox1.Text = ""
                gridtxtmachineid.gridvis()
                gridtxtmachineid.TextBox1.Enabled = False
            End If

            ' The issued-by and issued-to names both come from MstEmp, joined twice, once for each
            ' role.
            If (Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) = True) Then

                gridtxtissueby.TextBox1.Text = dr.GetString(8)
                gridtxtissueby.gridvis()
            Else
                gridtxtissueby.TextBox1.Text = ""
                gridtxtissueby.gridvis()
            End If

            If (Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) = True) Then
                gridtxtissueto.TextBox1.Text = dr.GetString(9)
                gridtxtissueto.gridvis()
            Else
                gridtxtissueto.TextBox1.Text = ""
                gridtxtissueto.gridvis()
            End If

            If (Convert.ToString(dr.GetValue(10)) <> " " And Not dr.IsDBNull(10) = True) Then
                txtremarks.Text = dr.GetString(10)
            Else
                txtremarks.Text = ""
            End If

            If (Convert.ToString(dr.GetValue(11)) <> " " And Not dr.IsDBNull(11) = True) Then
                gridtxtfinishgoodsid.TextBox1.Enabled = True
                gridtxtfinishgoodsid.TextBox1.Text = dr.GetString(11)
                gridtxtfinishgoodsid.gridvis()
            Else
                gridtxtfinishgoodsid.TextBox1.Text = ""
                gridtxtfinishgoodsid.gridvis()
                gridtxtfinishgoodsid.TextBox1.Enabled = False
            End If

            ' The stored four-letter type code is mapped to the combo text. An unknown code leaves
            ' cmbtype as it was.
            If (Convert.ToString(dr.GetValue(12)) <> " " And Not dr.IsDBNull(12) = True) Then
                If dr.GetString(12) = "DEPT" Then
                    cmbtype.Text = "Department"
                ElseIf dr.GetString(12) = "MACH" Then
                    cmbtype.Text = "Machine"
                ElseIf dr.GetString(12) = "FIGD" Then
                    cmbtype.Text = "FinishGoods"
                ElseIf dr.GetString(12) = "GTPS" Then
                    cmbtype.Text = "GatePass"
                End If
            End If

            ' Unlike the other fields, this test compares with an empty string. FillCmbIssHd is
            ' called before SelectedItem is set, so the combo's items are loaded before the stored
            ' head is chosen.
            If (Convert.ToString(dr.GetValue(13)) <> "" And Not dr.IsDBNull(13) = True) Then
                FillCmbIssHd()
                CmbIssHd.SelectedItem = dr(13)
            Else
                CmbIssHd.Items.Clear()

            End If
        End If
        cn.Close()
        ' Setting Rows to 1 and then to 2 empties MSF1 down to its heading row plus one blank row,
        ' which is the row the loop below writes first.
        MSF1.Rows = 1
        MSF1.Rows = 2
        ' Loads the item lines of the entry with their unit and cost-head names, limited to
        ' entries with IsEditDel = 'C'. All joins are INNER, so a line with no matching item, unit
        ' or cost-head master is not listed.
        cmd = New SqlCommand("SELECT dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.MstItm.Unit, dbo.MstGen.Name, dbo.TrnIssueL.Stock, dbo.TrnIssueL.IssueQty,MstGen_1.Name AS Costhead, dbo.TrnIssueL.Amt,dbo.MstItm.CdItem,dbo.TrnIssueL.Pqty FROM dbo.TrnIssue INNER JOIN dbo.TrnIssueL ON dbo.TrnIssue.EntNo = dbo.TrnIssueL.EntNo INNER JOIN dbo.MstItm ON dbo.TrnIssueL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN dbo.MstGen MstGen_1 ON dbo.TrnIssueL.CostHead = MstGen_1.MstID WHERE dbo.MstItm.Data = 'ITM' AND dbo.MstGen.MstName = 'UNIT' AND MstGen_1.MstName = 'COST HEAD' AND dbo.TrnIssue.IsEditDel = 'C' AND dbo.TrnIssue.EntNo = '" & issuecd & "'", cn)

        ' cn is opened here without a state check, which relies on the Close just above.
        cn.Open()
        dr = cmd.ExecuteReader
        ' Each record is written into the current row, then a blank row is added and the cursor
        ' moves onto it. The grid therefore always ends with one blank row, which is why the later
        ' loops stop at Rows - 2.
        While dr.Read
            MSF1.TextMatrix(MSF1.Row, 0) = MSF1.Row
            If (Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) = True) Then

                ' MSF1 layout: 0 serial, 2 item number, 4 item name, 6 unit, 7 purchase unit name,
                ' 9 stock, 11 issue quantity, 13 cost head, 15 amount, 16 item code, 17 Pqty.
                MSF1.TextMatrix(MSF1.Row, 2) = dr.GetString(0)
            Else
                MSF1.TextMatrix(MSF1.Row, 2) = ""
            End If

            If (Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) = True) Then
                MSF1.TextMatrix(MSF1.Row, 4) = dr.GetString(1)
            Else
                MSF1.TextMatrix(MSF1.Row, 4) = ""
            End If

            If (Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) = True) Then
                MSF1.TextMatrix(MSF1.Row, 6) = dr.GetString(2)
            Else
                MSF1.TextMatrix(MSF1.Row, 6) = ""
            End If

            If (Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) = True) Then
                MSF1.TextMatrix(MSF1.Row, 7) = dr.GetString(3)
            Else
                MSF1.TextMatrix(MSF1.Row, 7) = ""
            End If

            If (Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) = True) Then
                MSF1.TextMatrix(MSF1.Row, 9) = Format(dr.GetDouble(4), "0.00")
            Else
                MSF1.TextMatrix(MSF1.Row, 9) = ""
            End If

            ' OldUQty keeps the raw issue quantity. Because it is overwritten for each record, it
            ' ends up holding the last line's value.
            If (Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) = True) Then
                MSF1.TextMatrix(MSF1.Row, 11) = Format(dr.GetDouble(5), "0.00")
                OldUQty = dr.GetDouble(5)
            Else
                MSF1.TextMatrix(MSF1.Row, 11) = ""
            End If

            If (Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) = True) Then
                MSF1.TextMatrix(MSF1.Row, 13) = dr.GetString(6)
            Else
                MSF1.TextMatrix(MSF1.Row, 13) = ""
            End If

            If (Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) = True) Then
                MSF1.TextMatrix(MSF1.Row, 15) = Format(dr.GetDouble(7), "0.00")
            Else
                MSF1.TextMatrix(MSF1.Row, 15) = ""
            End If

            If (Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) = True) Then
                MSF1.TextMatrix(MSF1.Row, 16) = dr.GetInt64(8)
            Else
                MSF1.TextMatrix(MSF1.Row, 16) = ""
            End If

            ' OldPUQty takes the issue quantity when the line's unit in column 6 equals its
            ' purchase unit name in column 7, and Pqty otherwise. For example, unit NOS with
            ' purchase unit BOX takes Pqty. A missing Pqty shows 0 and leaves OldPUQty unchanged.
            ' Like OldUQty, it ends up holding the last line's value.
            If (Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) = True) Then
                MSF1.TextMatrix(MSF1.Row, 17) = Format(dr.GetDouble(9), "0.00")
                If (MSF1.TextMatrix(MSF1.Row, 6) = MSF1.TextMatrix(MSF1.Row, 7)) Then
                    OldPUQty = dr.GetDouble(5)
                Else
                    OldPUQty = dr.GetDouble(9)
                End If

            Else
                MSF1.TextMatrix(MSF1.Row, 17) = 0
            End If

            MSF1.Rows = MSF1.Rows + 1
            MSF1.Row = MSF1.Row + 1

        End While
        cn.Close()
        ' Only an admin login may change the issue date, and even then the date is locked once the
        ' first item row has an item name.
        If (ADminlog = False) Then
            mktissuedt.Enabled = False
        Else
            mktissuedt.Enabled = True
        End If
        If MSF1.Rows > 1 Then
            If MSF1.TextMatrix(1, 4) <> "" Then
                mktissuedt.Enabled = False
            End If
        End If
        ' MSF3 is cleared the same way, then filled by three queries in turn with every stock lot
        ' the issue drew from. Each query appends after the previous one's rows and is sorted by
        ' TrnSubIssueL.AutoNo only within itself.
        MSF3.Rows = 1
        MSF3.Rows = 2
        Dim j As Integer
        j = 1

        ' First set: opening-stock lots (TrnMINL.Data = 'OPN') not linked to a purchase order
        ' (POENTNO = 0). Their stock is approved quantity minus issued quantity plus issue
        ' returns, for example 100 - 30 + 5 = 75.
        cmd = New SqlCommand("SELECT dbo.TrnSubIssueL.CdItem,  dbo.TrnMINL.appUnitQty - dbo.TrnMINL.Issueunitqty + TrnMINL.IssRqty AS stock, dbo.TrnMINL.Issueunitqty,dbo.TrnSubIssueL.Issue, dbo.TrnSubIssueL.Rate,TrnSubIssueL.MINNo, dbo.TrnMINL.IssRQty ,dbo.TrnSubIssueL.Pqty,dbo.TrnMINL.DATA, TrnSubIssueL.atonominl FROM dbo.TrnSubIssueL INNER JOIN dbo.TrnIssue ON dbo.TrnSubIssueL.EntNo = dbo.TrnIssue.EntNo INNER JOIN dbo.TrnMINL ON dbo.TrnSubIssueL.CdItem = dbo.TrnMINL.CdItem AND dbo.TrnSubIssueL.MINNo = dbo.TrnMINL.EntNo WHERE dbo.TrnIssue.IsEditDel = 'C' AND dbo.TrnIssue.EntNo = '" & issuecd & "' AND dbo.TrnMINL.IsEditDel = 'C' AND dbo.TrnSubIssueL.POENTNO = 0 AND dbo.TrnMINL.Data = 'OPN' ORDER BY dbo.TrnSubIssueL.AutoNo", cn)

        cn.open()

        dr = cmd.executereader
        While dr.Read
            ' MSF3 layout: 2 item code, 4 stock, 6 quantity already issued from the lot, 8 this
            ' issue's quantity, 10 rate, 12 lot date, 13 lot line number, 14 lot document, 16
            ' CrNo, 17 receipt entry, 18 PO series, 19 returned quantity, 21 Pqty.
            MSF3.TextMatrix(MSF3.Row, 0) = MSF3.Row
            If (Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) = True) Then
                MSF3.TextMatrix(MSF3.Row, 2) = dr.GetInt64(0)
            Else
                MSF3.TextMatrix(MSF3.Row, 2) = ""
            End If

            If (Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) = True) Then
                MSF3.TextMatrix(MSF3.Row, 4) = dr.GetDouble(1)
            Else
                MSF3.TextMatrix(MSF3.Row, 4) = ""
            End If

            If (Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) = True) Then
                MSF3.TextMatrix(MSF3.Row, 6) = dr.GetDouble(2)

            Else
                MSF3.TextMatrix(MSF3.Row, 6) = ""


            End If

            If (Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) = True) Then
                MSF3.TextMatrix(MSF3.Row, 8) = dr.GetDouble(3)

            Else
                MSF3.TextMatrix(MSF3.Row, 8) = ""

            End If

            If (Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) = True) Then
                MSF3.TextMatrix(MSF3.Row, 10) = dr.GetDouble(4)

            Else
                MSF3.TextMatrix(MSF3.Row, 10) = ""

            End If

            If (Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) = True) Then
                MSF3.TextMatrix(MSF3.Row, 17) = dr.GetInt64(5)
            Else
                MSF3.TextMatrix(MSF3.Row, 17) = ""
            End If

            If (Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) = True) Then
                MSF3.TextMatrix(MSF3.Row, 19) = dr.GetDouble(6)

            Else

                MSF3.TextMatrix(MSF3.Row, 19) = "0"

            End If

            If (Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) = True) Then
                MSF3.TextMatrix(MSF3.Row, 21) = dr.GetDouble(7)

            Else

                MSF3.TextMatrix(MSF3.Row, 21) = "0"

            End If

            ' Opening-stock lots are not read with a receipt series or number, so the document
            ' column shows their Data code instead.
            If (Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) = True) Then
                MSF3.TextMatrix(MSF3.Row, 14) = dr.GetString(8)

            Else

                MSF3.TextMatrix(MSF3.Row, 14) = ""

            End If

            ' The lot line number falls back to "0" when blank, because column 13 is later
            ' converted with CInt.
            If (dr.GetValue(9).ToString.Trim().Length > 0 And Not dr.IsDBNull(9) = True) Then
                MSF3.TextMatrix(MSF3.Row, 13) = dr.GetValue(9)

            Else

                MSF3.TextMatrix(MSF3.Row, 13) = "0"

            End If

            MSF3.Rows = MSF3.Rows + 1
            MSF3.Row = MSF3.Row + 1

        End While
        cn.Close()
        ' Second set: receipt (TrnMIN) lots not linked to a purchase order. Their stock also
        ' subtracts previous-year issues and adds previous-year returns, for example 100 - 30 - 10
        ' + 5 + 2 = 67.
        sql = "SELECT TrnSubIssueL.CdItem, TrnMINL.AppUnitqty - TrnMINL.Issueunitqty-TrnMINL.PreYearIssue + TrnMINL.IssRqty + TrnMINL.Preyearreturn AS stock, TrnMINL.Issueunitqty, TrnSubIssueL.Issue, TrnSubIssueL.Rate, TrnSubIssueL.MINDt, TrnMIN.Series, TrnMIN.CdMINNo, TrnSubIssueL.CrNo, TrnSubIssueL.MINNo, TrnSubIssueL.PONOSEREIS, TrnMINL.IssRQty , TrnSubIssueL.Pqty, TrnMINL.AutoNo  FROM TrnMINL INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo INNER JOIN TrnSubIssueL INNER JOIN TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo ON TrnMINL.CdItem = TrnSubIssueL.CdItem AND TrnMINL.EntNo = TrnSubIssueL.MINNo WHERE TrnIssue.IsEditDel = 'C' AND TrnMIN.IsEditDel = 'C' AND TrnSubIssueL.POENTNO = 0 AND TrnIssue.EntNo = '" & issuecd & "'  ORDER BY TrnSubIssueL.AutoNo"
        cn.Close()
        ' cn is closed again before Open; Close on an already closed connection does nothing, so
        ' the repeated call has no effect.
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        While dr.Read
            MSF3.TextMatrix(MSF3.Row, 0) = MSF3.Row
            If (Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) = True) Then
                MSF3.TextMatrix(MSF3.Row, 2) = dr.GetInt64(0)
            Else
                MSF3.TextMatrix(MSF3.Row, 2) = ""
            End If

            If (Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) = True) Then
                MSF3.TextMatrix(MSF3.Row, 4) = dr.GetDouble(1)
            Else
                MSF3.TextMatrix(MSF3.Row, 4) = ""
            End If

            If (Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) = True) Then
                MSF3.TextMatrix(MSF3.Row, 6) = dr.GetDouble(2)
            Else
                MSF3.TextMatrix(MSF3.Row, 6) = ""
            End If

            If (Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) = True) Then
                MSF3.TextMatrix(MSF3.Row, 8) = dr.GetDouble(3)
            Else
                MSF3.TextMatrix(MSF3.Row, 8) = ""
            End If

            If (Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) = True) Then
                MSF3.TextMatrix(MSF3.Row, 10) = dr.GetDouble(4)
            Else
                MSF3.TextMatrix(MSF3.Row, 10) = ""
            End If

            If (Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) = True) Then
                MSF3.TextMatrix(MSF3.Row, 12) = Format(dr.GetDateTime(5).Date, "dd/mm/yyyy")
            Else
                MSF3.TextMatrix(MSF3.Row, 12) = ""
            End If

            ' In this set the lot line number is written only when present; otherwise column 13
            ' keeps whatever the row already held.
            If (Convert.ToString(dr.GetValue(13)).Trim().Length > 0 And Not dr.IsDBNull(13) = True) Then
                MSF3.TextMatrix(MSF3.Row, 13) = dr.GetValue(13)
            End If

            If (Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) = True) Then
                i = dr.GetString(6)
            Else
                i = ""
            End If


            If (Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) = True) Then
                str5 = dr.GetInt64(7)
            Else
                str5 = ""
            End If


            ' The document column joins series and receipt number with one space: series R and
            ' number 45 give "R 45", and with both missing the cell holds a single space.
            MSF3.TextMatrix(MSF3.Row, 14) = i & Space(1) & str5.ToString

            If (Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) = True) Then
                MSF3.TextMatrix(MSF3.Row, 16) = dr.GetInt64(8)

            Else
                MSF3.TextMatrix(MSF3.Row, 16) = ""

            End If

            If (Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) = True) Then
                MSF3.TextMatrix(MSF3.Row, 17) = dr.GetInt64(9)

            Else
                MSF3.TextMatrix(MSF3.Row, 17) = ""

            End If

            If (Convert.ToString(dr.GetValue(10)) <> " " And Not dr.IsDBNull(10) = True) Then
                MSF3.TextMatrix(MSF3.Row, 18) = dr.GetString(10)

            Else
                MSF3.TextMatrix(MSF3.Row, 18) = ""

            End If

            If (Convert.ToString(dr.GetValue(11)) <> " " And Not dr.IsDBNull(11) = True) Then
                MSF3.TextMatrix(MSF3.Row, 19) = dr.GetDouble(11)

            Else
                MSF3.TextMatrix(MSF3.Row, 19) = "0"

            End If


            If (Convert.ToString(dr.GetValue(12)) <> " " And Not dr.IsDBNull(12) = True) Then
                MSF3.TextMatrix(MSF3.Row, 21) = dr.GetDouble(12)

            Else
                MSF3.TextMatrix(MSF3.Row, 21) = "0"

            End If

            MSF3.Rows = MSF3.Rows + 1
            MSF3.Row = MSF3.Row + 1
        End While
        cn.Close()
        cn.Open()
        ' Third set: lots received against a purchase order (POENTNO <> 0). Here the receipt line
        ' must also match the PO series stored on the sub-issue line, and the stock formula is the
        ' same as in the second set.
        cmd = New SqlCommand("SELECT dbo.TrnSubIssueL.CdItem, dbo.TrnMINL.AppUnitqty - dbo.TrnMINL.Issueunitqty-TrnMINL.PreYearIssue + TrnMINL.PreyearReturn + TrnMINL.IssRqty AS stock,dbo.TrnMINL.Issueunitqty,dbo.TrnSubIssueL.Issue, dbo.TrnSubIssueL.Rate, dbo.TrnSubIssueL.MINDt, dbo.TrnMIN.Series, dbo.TrnMIN.CdMINNo, dbo.TrnSubIssueL.CrNo,dbo.TrnSubIssueL.MINNo, dbo.TrnSubIssueL.PONOSEREIS, dbo.TrnMINL.IssRQty ,dbo.TrnSubIssueL.Pqty, TrnSubIssueL.atonominl FROM dbo.TrnMIN INNER JOIN dbo.TrnSubIssueL ON dbo.TrnMIN.EntNo = dbo.TrnSubIssueL.MINNo INNER JOIN dbo.TrnIssue ON dbo.TrnSubIssueL.EntNo = dbo.TrnIssue.EntNo INNER JOIN dbo.TrnMINL ON dbo.TrnMIN.EntNo = dbo.TrnMINL.EntNo AND dbo.TrnSubIssueL.CdItem = dbo.TrnMINL.CdItem AND dbo.TrnSubIssueL.PONOSEREIS = dbo.TrnMINL.CdPONo WHERE dbo.TrnIssue.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' AND dbo.TrnSubIssueL.POENTNO <> 0 AND dbo.TrnIssue.EntNo = '" & issuecd & "' ORDER BY dbo.TrnSubIssueL.AutoNo", cn)
        dr = cmd.ExecuteReader

        While dr.Read
            MSF3.TextMatrix(MSF3.Row, 0) = MSF3.Row
            If (Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) = True) Then
                MSF3.TextMatrix(MSF3.Row, 2) = dr.GetInt64(0)
            Else
                MSF3.TextMatrix(MSF3.Row, 2) = ""
            End If

            If (Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) = True) Then
                MSF3.TextMatrix(MSF3.Row, 4) = dr.GetDouble(1)
            Else
                MSF3.TextMatrix(MSF3.Row, 4) = ""
            End If

            If (Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) = True) Then
                MSF3.TextMatrix(MSF3.Row, 6) = dr.GetDouble(2)
            Else
                MSF3.TextMatrix(MSF3.Row, 6) = ""
            End If

            If (Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) = True) Then
                MSF3.TextMatrix(MSF3.Row, 8) = dr.GetDouble(3)
            Else
                MSF3.TextMatrix(MSF3.Row, 8) = ""
            End If

            If (Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) = True) Then
                MSF3.TextMatrix(MSF3.Row, 10) = dr.GetDouble(4)
            Else
                MSF3.TextMatrix(MSF3.Row, 10) = ""
            End If

            If (Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) = True) Then
                MSF3.TextMatrix(MSF3.Row, 12) = Format(dr.GetDateTime(5).Date, "dd/mm/yyyy")
            Else
                MSF3.TextMatrix(MSF3.Row, 12) = ""

            End If

            If (Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) = True) Then
                i = dr.GetString(6)
            Else
                i = ""
            End If


            If (Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) = True) Then
                str5 = dr.GetInt64(7)
            Else
                str5 = ""
            End If


            MSF3.TextMatrix(MSF3.Row, 14) = i & Space(1) & str5.ToString

            If (Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) = True) Then
                MSF3.TextMatrix(MSF3.Row, 16) = dr.GetInt64(8)

            Else
                MSF3.TextMatrix(MSF3.Row, 16) = ""

            End If

            If (Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) = True) Then
                MSF3.TextMatrix(MSF3.Row, 17) = dr.GetInt64(9)

            Else
                MSF3.TextMatrix(MSF3.Row, 17) = ""

            End If

            If (Convert.ToString(dr.GetValue(10)) <> " " And Not dr.IsDBNull(10) = True) Then
                MSF3.TextMatrix(MSF3.Row, 18) = dr.GetString(10)

            Else
                MSF3.TextMatrix(MSF3.Row, 18) = ""

            End If

            If (Convert.ToString(dr.GetValue(11)) <> " " And Not dr.IsDBNull(11) = True) Then
                MSF3.TextMatrix(MSF3.Row, 19) = dr.GetDouble(11)

            Else
                MSF3.TextMatrix(MSF3.Row, 19) = "0"

            End If


            If (Convert.ToString(dr.GetValue(12)) <> " " And Not dr.IsDBNull(12) = True) Then
                MSF3.TextMatrix(MSF3.Row, 21) = dr.GetDouble(12)

            Else
                MSF3.TextMatrix(MSF3.Row, 21) = "0"

            End If

            If (Convert.ToString(dr.GetValue(13)) <> " " And Not dr.IsDBNull(13) = True) Then
                MSF3.TextMatrix(MSF3.Row, 13) = dr.GetValue(13)

            Else
                MSF3.TextMatrix(MSF3.Row, 13) = "0"

            End If

            MSF3.Rows = MSF3.Rows + 1
            MSF3.Row = MSF3.Row + 1
        End While
        cn.Close()
        ' MSF2 is rebuilt from MSF3 for the first item of MSF1 only. MSF3 rows whose item code in
        ' column 2 equals MSF1 row 1, column 16 are copied in MSF3 order.
        MSF2.Rows = 1
        MSF2.Rows = 2
        Dim SUM2 As Double
        SUM2 = 0
        Dim SUM As Double
        SUM = 0
        Dim SRNO, SERIES, autoNo, ROWC As Integer
        Dim stockQty, issuedQty, issueQty, rate, returnQty, recdQty, SUM1, priorIssued, netiss As Double
        Dim docNo, itemCode, entNo, poNo, docDate As String

        SRNO = 1
        SERIES = 1
        ' The bound Rows - 2 skips MSF3's trailing blank row.
        For SRNO = 1 To (MSF3.Rows - 2)
            If (MSF1.TextMatrix(1, 16) = MSF3.TextMatrix(SRNO, 2)) Then
                ' Val turns blank cells into 0, so missing quantities count as zero in the sums.
                stockQty = Val(MSF3.TextMatrix(SRNO, 4))
                issuedQty = Val(MSF3.TextMatrix(SRNO, 6))
                issueQty = Val(MSF3.TextMatrix(SRNO, 8))
                rate = Val(MSF3.TextMatrix(SRNO, 10))
                docDate = MSF3.TextMatrix(SRNO, 12)
                docNo = MSF3.TextMatrix(SRNO, 14)
                ' CInt needs an integer in column 13 for this lot.
                autoNo = CInt(MSF3.TextMatrix(SRNO, 13))
                itemCode = MSF3.TextMatrix(SRNO, 2)
                poNo = MSF3.TextMatrix(SRNO, 18)
                ' entNo receives column 17, the receipt entry number. itemCode receives column
                ' 2, the item code, which the totals loop below matches against MSF1 column 16.
                entNo = MSF3.TextMatrix(SRNO, 17)
                returnQty = Val(MSF3.TextMatrix(SRNO, 19))
                recdQty = Val(MSF3.TextMatrix(SRNO, 21))

                ' ROWC is set only when SRNO is 1. After the reset above MSF2.Rows is 2, so ROWC
                ' is 0 and rows are written from row 1 onward through SERIES. If row 1 does not
                ' match, ROWC keeps its default of 0.
                If SRNO = 1 Then
                    ROWC = (MSF2.Rows - 2)
                Else
                End If


                ' Stock and issued figures are shown as they stood before this issue: this issue's
                ' quantity is added back to stock and taken off the issued quantity. Column 14 is
                ' their difference. For example, stock 70, issued 30 and issue 10 give 80, 20 and
                ' 60.
                MSF2.TextMatrix(SERIES + ROWC, 2) = Format(stockQty, "0.00")
                MSF2.TextMatrix(SERIES + ROWC, 4) = Format(issuedQty, "0.00")
                MSF2.TextMatrix(SERIES + ROWC, 6) = Format(issueQty, "0.00")
                ' SUM2 totals this issue's quantity over the copied lots; two lots issuing 10 and
                ' 5 give 15.
                SUM2 = SUM2 + issueQty
                MSF2.TextMatrix(SERIES + ROWC, 7) = Format(issueQty, "0.00")
                SUM1 = Val(MSF2.TextMatrix(SERIES + ROWC, 2)) + Val(MSF2.TextMatrix(SERIES + ROWC, 6))
                MSF2.TextMatrix(SERIES + ROWC, 2) = Format(SUM1, "0.00")
                ' SUM totals the restored stock in column 2, so lots showing 80 and 50 give 130.
                SUM = SUM + SUM1
                priorIssued = Val(MSF2.TextMatrix(SERIES + ROWC, 4)) - Val(MSF2.TextMatrix(SERIES + ROWC, 6))
                MSF2.TextMatrix(SERIES + ROWC, 4) = Format(priorIssued, "0.00")
                MSF2.TextMatrix(SERIES + ROWC, 8) = Format(rate, "0.00")
                ' Columns 10, 11 and 12 take the lot date, line number and document. Columns 15,
                ' 17, 19, 20 and 22 take the item code, PO series, returns, receipt entry and
                ' Pqty.
                MSF2.TextMatrix(SERIES + ROWC, 10) = docDate.ToString
                MSF2.TextMatrix(SERIES + ROWC, 11) = autoNo
                MSF2.TextMatrix(SERIES + ROWC, 12) = docNo.ToString
                netiss = Val(MSF2.TextMatrix(SERIES + ROWC, 2)) - Val(MSF2.TextMatrix(SERIES + ROWC, 4))
                MSF2.TextMatrix(SERIES + ROWC, 14) = netiss.ToString
                MSF2.TextMatrix(SERIES + ROWC, 15) = itemCode.ToString
                MSF2.TextMatrix(SERIES + ROWC, 17) = poNo.ToString
                MSF2.TextMatrix(SERIES + ROWC, 19) = returnQty
                MSF2.TextMatrix(SERIES + ROWC, 20) = entNo.ToString
                MSF2.TextMatrix(SERIES + ROWC, 22) = Format(recdQty, "0.00")
                SERIES = SERIES + 1

                ' As in the other grids, a blank row is added after each copied lot.
                MSF2.Rows = MSF2.Rows + 1
                MSF2.Row = MSF2.Row + 1

            End If
        Next

        Dim itemRow As Integer
        itemRow = 1
        ' The totals go onto the first MSF1 row whose item code equals column 15 of the MSF2 row
        ' with the same index, and Exit For stops after one update. Since MSF2 holds only lots of
        ' MSF1's first item, any copied lot makes row 1 the match.
        For itemRow = 1 To (MSF1.Rows - 2)
            Dim Aa As String = IIf(IsDBNull(MSF1.TextMatrix(itemRow, 16)), "", MSF1.TextMatrix(itemRow, 16))
            Dim Bb As String = ""
            ' MSF1 rows beyond MSF2's data rows are compared with an empty string.
            If itemRow <= (MSF2.Rows - 2) Then
                Bb = IIf(IsDBNull(MSF2.TextMatrix(itemRow, 15)), "", MSF2.TextMatrix(itemRow, 15))
            Else
            End If
            If Aa = Bb Then
                ' Column 9 becomes the restored stock total and column 11 the total issued,
                ' replacing the values loaded for that line earlier.
                MSF1.TextMatrix(itemRow, 9) = Format(SUM, "0.00")
                MSF1.TextMatrix(itemRow, 11) = Format(SUM2, "0.00")
                Exit For
            End If

        Next

        ' The audit details come last. LEFT OUTER JOINs keep the entry even when its user or host
        ' record is missing, and in that case NONE is shown.
        sql = "SELECT MstAddUser.UserNm, TrnIssue.UserDt, MstHost.HostNm FROM TrnIssue LEFT OUTER JOIN MstHost ON TrnIssue.Host = MstHost.Id LEFT OUTER JOIN MstAddUser ON TrnIssue.CdUser = MstAddUser.CdUser WHERE TrnIssue.EntNo = '" & issuecd & "'"
        cmd = New SqlCommand(sql, cn)
        cn.close()
        cn.open()
        dr = cmd.executereader

        If dr.Read() Then
            Me.Text = "Issueform"
            If Not IsDBNull(dr.GetValue(0)) Then
                username = dr.GetString(0)
            Else
                username = "NONE"
            End If

            If Not IsDBNull(dr.GetValue(2)) Then
                hostname = dr.GetString(2)
            Else
                hostname = "NONE"
            End If

            ' The caption becomes Issueform, ten spaces, the user, five spaces, the save date and
            ' time, five spaces, and the host.
            Me.Text = Me.Text & Space(10) & username & Space(5) & dr.GetDateTime(1) & Space(5) & hostname
        End If
        cn.Close()

    End Sub

End Class
End Namespace
