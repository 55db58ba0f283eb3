' Loads one saved issue return into the form for editing, looked up by its entry number. The
' header record fills the text boxes, the return's item lines fill the MSF1 grid, and the saved
' user, date and host go into the window title. Four queries run in turn on the shared connection
' cn, command cmd and reader dr, and cn is closed after each read so the next one can open it
' again. Item lines arrive from two queries whose rows are appended to the grid one after the
' other, and each row's balance and remaining quantities are worked out from the returned,
' issued-return and closing quantities.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_IssueReturn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the form into edit mode and fills it from the return whose EntNo equals no. Every query
    ''' below filters on issretentno, which is concatenated into the SQL as quoted text. After
    ''' loading, the series and return number boxes and the save button are disabled.
    ''' </summary>
    Public Sub filltextbox(ByVal no As Integer)

        issretentno = CStr(no)
        lblmode.Text = "EDIT MODE"
        panelsearch.Visible = False
        panelmain.Show()
        lbltitle.Text = "ISSUE RETURN FORM"
        gridtxtreturnseries.TextBox1.Enabled = False
        txtissreturn.Enabled = False
        btnsave1.Enabled = False
        Dim Issueseries As String
        Dim cdIssueNo As String
        ' SqlConnection.Open throws if the connection is already open, so any connection left open
        ' is closed before the first query.
        If cn.State = ConnectionState.Open Then
            cn.Close()
        End If
        ' The inner joins and filters mean a return with no matching issue, department, either
        ' employee, or with IsEditDel other than 'C' yields no row, and the header fields are
        ' then cleared.
        cmd = New SqlCommand("SELECT dbo.TrnReturn.EntNo, dbo.TrnReturn.Series, dbo.TrnReturn.RetNo, dbo.TrnReturn.RetDt, " & _
                             "dbo.TrnIssue.Series AS IssueSeries, dbo.TrnIssue.CdIssueNo,dbo.TrnReturn.SlipNo, dbo.TrnReturn.Remks, " & _
                             "dbo.MstGen.Name, dbo.MstEmp.empnm, MstEmp_1.empnm AS Expr1 FROM  dbo.TrnReturn INNER JOIN " & _
                             "dbo.TrnIssue ON dbo.TrnReturn.IssNo = dbo.TrnIssue.EntNo INNER JOIN dbo.MstGen ON " & _
                             "dbo.TrnReturn.Depid = dbo.MstGen.MstID INNER JOIN dbo.MstEmp ON dbo.TrnReturn.IssueRetBy = dbo.MstEmp.empid " & _
                             "INNER JOIN dbo.MstEmp MstEmp_1 ON dbo.TrnReturn.IssueToCd = MstEmp_1.empid WHERE " & _
                             "dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnReturn.IsEditDel = 'C' AND dbo.TrnReturn.EntNo='" & issretentno.ToString() & "'", cn)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read() Then
            ' Every field uses the same guard. Convert.ToString turns DBNull into an empty string,
            ' so a null fails only the IsDBNull test, and a value that is exactly one space is
            ' also treated as missing. VB's And evaluates both sides, and both sides are harmless
            ' on null. With Option Strict Off the Int64 is converted implicitly when it is
            ' assigned to Text.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                txtcode.Text = dr.GetInt64(0)
            Else
                txtcode.Text = ""
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                ' gridvis is called after each of these grid text boxes is set, whether it was
                ' filled or cleared.
                gridtxtreturnseries.TextBox1.Text = dr.GetString(1)
                gridtxtreturnseries.gridvis()
            Else
                gridtxtreturnseries.TextBox1.Text = ""
                gridtxtreturnseries.gridvis()
            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                txtissreturn.Text = dr.GetInt64(2)
            Else
                txtissreturn.Text = ""
            End If
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                ' In VB6 format codes, mm after dd means the month, so the date shows as day,
                ' month and four-digit year.
                mktissuedt.Text = VB6.Format(dr.GetDateTime(3).Date, "dd/mm/yyyy")
            Else
                mktissuedt.Text = ""
            End If
            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                Issueseries = dr.GetString(4)
            Else
                Issueseries = ""
            End If
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then
                ' The issue number is read as Int64 and stored as text, so it can be joined to the
                ' series below.
                cdIssueNo = dr.GetInt64(5)
            Else
                cdIssueNo = ""
            End If
            ' The number is held as plain decimal text with no leading space, so series
            ' "A" with number 12 shows as "A-12".
            gridtxtissueno.TextBox1.Text = Issueseries & "-" & cdIssueNo
            If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then
                txtslipno.Text = dr.GetString(6)
            Else
                txtslipno.Text = ""
            End If
            If Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) Then
                txtremarks.Text = dr.GetString(7)
            Else
                txtremarks.Text = ""
            End If
            If Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) Then
                LBLEFTheadname.Text = dr.GetString(8)
            Else
                LBLEFTheadname.Text = ""
            End If
            If Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) Then
                gridtxtissreturnby.TextBox1.Text = dr.GetString(9)
                gridtxtissreturnby.gridvis()
            Else
                gridtxtissreturnby.TextBox1.Text = ""
                gridtxtissreturnby.gridvis()
            End If
            If Convert.ToString(dr.GetValue(10)) <> " " And Not dr.IsDBNull(10) Then
                gridtxtissreturnto.TextBox1.Text = dr.GetString(10)
                gridtxtissreturnto.gridvis()
            Else
                gridtxtissreturnto.TextBox1.Text = ""
                gridtxtissreturnto.gridvis()
            End If
        Else
            ' With no header row, every header field and grid text box is blanked, so nothing from
            ' a previously loaded record stays on screen.
            txtcode.Text = ""
            gridtxtreturnseries.TextBox1.Text = ""
            gridtxtreturnseries.gridvis()
            txtissreturn.Text = ""
            mktissuedt.Text = ""
            gridtxtissueno.TextBox1.Text = ""
            txtslipno.Text = ""
            txtremarks.Text = ""
            LBLEFTheadname.Text = ""
            gridtxtissreturnby.TextBox1.Text = ""
            gridtxtissreturnby.gridvis()
            gridtxtissreturnto.TextBox1.Text = ""
            gridtxtissreturnto.gridvis()
        End If
        cn.Close()
        ' Setting Rows to 1 drops every data row and keeps only the fixed header row. Setting it
        ' to 2 adds one blank row for the first item line. Both loops write at the grid's current
        ' Row.
        MSF1.Rows = 1
        MSF1.Rows = 2
        ' These are reset for each grid row inside the first loop, so no row inherits values from
        ' the row before it.
        Dim masterqty As Double
        Dim actualbalQty As Double
        Dim total As Double

        ' Item lines whose issue line points to a MIN line marked 'OPN' with IsEditDel 'C'.
        ' Series, CdMINNo and MINDT are returned as literal single spaces, so these rows show no
        ' MIN details. Column 15, TrnMINL.EntNo, is selected but never read.
        cmd = New SqlCommand("SELECT dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.MstItm.Unit, dbo.MstGen.Name, " & _
                             "dbo.TrnReturnL.CloseQty, dbo.TrnReturnL.RetQty, ' ' AS SERIES, ' ' AS CdMINNo, ' ' AS MINDT, dbo.TrnReturnL.CdItem," & _
                             " dbo.TrnReturnL.CostHead, dbo.TrnReturnL.Rate, dbo.TrnReturnL.Amount,dbo.TrnReturnL.Minno, " & _
                             "dbo.TrnReturnL.poseries, dbo.TrnMINL.EntNo, dbo.TrnSubIssueL.ISSRETURN," & _
                             "dbo.TrnSubIssueL.AutoNo " & _
                             "FROM dbo.TrnReturn INNER JOIN dbo.TrnReturnL ON dbo.TrnReturn.EntNo = dbo.TrnReturnL.EntNo " & _
                             "INNER JOIN dbo.MstItm ON dbo.TrnReturnL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON " & _
                             "dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN dbo.TrnSubIssueL ON dbo.TrnReturn.IssNo = " & _
                             "dbo.TrnSubIssueL.EntNo AND dbo.TrnReturnL.CdItem = dbo.TrnSubIssueL.CdItem AND dbo.TrnReturnL.Minno = " & _
                             "dbo.TrnSubIssueL.MINNo INNER JOIN dbo.TrnMINL ON dbo.TrnSubIssueL.MINNo = dbo.TrnMINL.EntNo AND " & _
                             "dbo.TrnSubIssueL.CdItem = dbo.TrnMINL.CdItem WHERE dbo.TrnReturn.EntNo = '" & issretentno.ToString() & "' " & _
                             "AND dbo.TrnReturn.IsEditDel = 'C' AND dbo.MstItm.Data = 'ITM' AND dbo.MstGen.MstName = 'UNIT' " & _
                             "AND dbo.TrnMINL.IsEditDel = 'C' AND (dbo.TrnMINL.Data = 'OPN')" & _
                             "ORDER BY dbo.TrnReturnL.AutoNo", cn)
        cn.Open()
        dr = cmd.ExecuteReader()
        Do While dr.Read()
            ' Column 0 gets the grid row number. Numbering carries on across both loops because
            ' Row is never reset between them.
            MSF1.TextMatrix(MSF1.Row, 0) = MSF1.Row
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                MSF1.TextMatrix(MSF1.Row, 2) = dr.GetString(0)
            Else
                MSF1.TextMatrix(MSF1.Row, 2) = ""
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                MSF1.TextMatrix(MSF1.Row, 4) = dr.GetString(1)
            Else
                MSF1.TextMatrix(MSF1.Row, 4) = ""
            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                MSF1.TextMatrix(MSF1.Row, 6) = dr.GetString(2)
            Else
                MSF1.TextMatrix(MSF1.Row, 6) = ""
            End If
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                MSF1.TextMatrix(MSF1.Row, 8) = dr.GetString(3)
            Else
                MSF1.TextMatrix(MSF1.Row, 8) = ""
            End If

            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                ' Column 10 holds the closing quantity, which is later used as the starting figure
                ' for column 11.
                MSF1.TextMatrix(MSF1.Row, 10) = dr.GetDouble(4)
            Else
                MSF1.TextMatrix(MSF1.Row, 10) = 0
            End If
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then
                ' The returned quantity goes into both column 12 and column 13. When it is null
                ' only column 12 is set to 0, and column 13 is left as it was.
                MSF1.TextMatrix(MSF1.Row, 12) = dr.GetDouble(5)
                MSF1.TextMatrix(MSF1.Row, 13) = dr.GetDouble(5)
            Else
                MSF1.TextMatrix(MSF1.Row, 12) = 0
            End If
            If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then
                ' The literal ' ' in the SERIES column always fails the one-space guard, so
                ' Issueseries becomes "".
                Issueseries = dr.GetString(6)
            Else
                Issueseries = ""
            End If
            If Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) Then
                cdIssueNo = dr.GetInt64(7)
            Else
                cdIssueNo = ""
            End If
            ' In this loop both parts are empty, so column 14 holds a single space. The series and
            ' number are joined with a space here, unlike the hyphen used in the header.
            MSF1.TextMatrix(MSF1.Row, 14) = Issueseries & Space(1) & cdIssueNo
            If Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) Then
                ' MINDT is also a literal space, so column 16 is always "" for these rows.
                MSF1.TextMatrix(MSF1.Row, 16) = VB6.Format(dr.GetDateTime(8).Date, "dd/mm/yyyy")
            Else
                MSF1.TextMatrix(MSF1.Row, 16) = ""
            End If
            If Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) Then
                MSF1.TextMatrix(MSF1.Row, 18) = dr.GetInt64(9)
            Else
                MSF1.TextMatrix(MSF1.Row, 18) = ""
            End If
            If Convert.ToString(dr.GetValue(10)) <> " " And Not dr.IsDBNull(10) Then
                MSF1.TextMatrix(MSF1.Row, 20) = dr.GetInt64(10)
            Else
                MSF1.TextMatrix(MSF1.Row, 20) = ""
            End If
            If Convert.ToString(dr.GetValue(11)) <> " " And Not dr.IsDBNull(11) Then
                MSF1.TextMatrix(MSF1.Row, 22) = dr.GetDouble(11)
            Else
                MSF1.TextMatrix(MSF1.Row, 22) = 0.0
            End If
            If Convert.ToString(dr.GetValue(12)) <> " " And Not dr.IsDBNull(12) Then
                MSF1.TextMatrix(MSF1.Row, 24) = dr.GetDouble(12)
            Else
                MSF1.TextMatrix(MSF1.Row, 24) = 0.0
            End If
            If Convert.ToString(dr.GetValue(13)) <> " " And Not dr.IsDBNull(13) Then
                MSF1.TextMatrix(MSF1.Row, 26) = dr.GetInt64(13)
            Else
                MSF1.TextMatrix(MSF1.Row, 26) = ""
            End If
            If Convert.ToString(dr.GetValue(14)) <> " " And Not dr.IsDBNull(14) Then
                MSF1.TextMatrix(MSF1.Row, 28) = dr.GetInt64(14)
            Else
                ' If poseries is null, this loop writes 0 into column 28, while the second loop
                ' writes "".
                MSF1.TextMatrix(MSF1.Row, 28) = 0
            End If
            masterqty = 0
            actualbalQty = 0
            total = 0
            ' ISSRETURN comes from the matching issue line and is the starting figure for this
            ' row's balance.
            If Convert.ToString(dr.GetValue(16)) <> " " And Not dr.IsDBNull(16) Then
                masterqty = dr.GetDouble(16)
            Else
                masterqty = 0.0
            End If
            If Convert.ToString(dr.GetValue(17)) <> " " And Not dr.IsDBNull(17) Then
                ' Column 1 stores the issue line's AutoNo. It is not shown among the columns
                ' filled from the return line.
                MSF1.TextMatrix(MSF1.Row, 1) = dr.GetInt64(17)
            Else
                MSF1.TextMatrix(MSF1.Row, 1) = 0
            End If
            ' Column 9 = ISSRETURN minus the returned quantity in column 12. For example,
            ' ISSRETURN 10 and RetQty 4 give 6. Val reads the cell text back as a number, and an
            ' empty cell gives 0.
            actualbalQty = masterqty - Val(MSF1.TextMatrix(MSF1.Row, 12))
            MSF1.TextMatrix(MSF1.Row, 9) = actualbalQty.ToString()
            ' Column 11 = the closing quantity in column 10 minus column 9. With CloseQty 20 and
            ' the 6 above, the result is 14.
            total = Val(MSF1.TextMatrix(MSF1.Row, 10)) - Val(MSF1.TextMatrix(MSF1.Row, 9))
            MSF1.TextMatrix(MSF1.Row, 11) = total.ToString
            ' Rows is raised before Row is advanced because Row must point inside the grid. After
            ' the last record one blank trailing row is left, and the next loop writes into it.
            MSF1.Rows += 1
            MSF1.Row += 1
        Loop
        cn.Close()
        Dim masterqty1 As Double
        Dim actualbalQty1 As Double
        Dim total1 As Double
        ' Second set of item lines, joined straight to TrnMIN through Minno and with no 'OPN'
        ' filter. These rows carry the real MIN series, number and date. They are appended below
        ' the rows from the first query, continuing the same numbering.
        cmd = New SqlCommand("SELECT dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.MstItm.Unit, dbo.MstGen.Name, " & _
                             "dbo.TrnReturnL.CloseQty, dbo.TrnReturnL.RetQty,dbo.TrnMIN.Series, dbo.TrnMIN.CdMINNo, dbo.TrnMIN.MINDt, " & _
                             "dbo.TrnReturnL.CdItem, dbo.TrnReturnL.CostHead, dbo.TrnReturnL.Rate,dbo.TrnReturnL.Amount, " & _
                             "dbo.TrnReturnL.Minno, dbo.TrnReturnL.poseries, dbo.TrnMIN.EntNo, dbo.TrnSubIssueL.ISSRETURN," & _
                             "dbo.TrnSubIssueL.AutoNo " & _
                             "FROM dbo.TrnReturn INNER JOIN dbo.TrnReturnL ON dbo.TrnReturn.EntNo = dbo.TrnReturnL.EntNo INNER JOIN " & _
                             "dbo.MstItm ON dbo.TrnReturnL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = " & _
                             "dbo.MstGen.MstID INNER JOIN dbo.TrnMIN ON dbo.TrnReturnL.Minno = dbo.TrnMIN.EntNo INNER JOIN " & _
                             "dbo.TrnSubIssueL ON dbo.TrnReturn.IssNo = dbo.TrnSubIssueL.EntNo AND dbo.TrnReturnL.CdItem = dbo.TrnSubIssueL.CdItem AND " & _
                             "dbo.TrnMIN.EntNo = dbo.TrnSubIssueL.MINNo WHERE " & _
                             "dbo.TrnReturn.EntNo = '" & issretentno.ToString() & "' AND dbo.TrnReturn.IsEditDel = 'C' AND dbo.MstItm.Data = 'ITM' AND " & _
                             "dbo.MstGen.MstName = 'UNIT' ORDER BY dbo.TrnReturnL.AutoNo", cn)
        cn.Open()
        dr = cmd.ExecuteReader()
        Do While dr.Read()
            ' The cell mapping and arithmetic repeat the first loop, except that columns 14 and 16
            ' now get real MIN values.
            MSF1.TextMatrix(MSF1.Row, 0) = MSF1.Row
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                MSF1.TextMatrix(MSF1.Row, 2) = dr.GetString(0)
            Else
                MSF1.TextMatrix(MSF1.Row, 2) = ""
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                MSF1.TextMatrix(MSF1.Row, 4) = dr.GetString(1)
            Else
                MSF1.TextMatrix(MSF1.Row, 4) = ""
            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                MSF1.TextMatrix(MSF1.Row, 6) = dr.GetString(2)
            Else
                MSF1.TextMatrix(MSF1.Row, 6) = ""
            End If
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                MSF1.TextMatrix(MSF1.Row, 8) = dr.GetString(3)
            Else
                MSF1.TextMatrix(MSF1.Row, 8) = ""
            End If

            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                MSF1.TextMatrix(MSF1.Row, 10) = dr.GetDouble(4)
            Else
                MSF1.TextMatrix(MSF1.Row, 10) = 0
            End If
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then
                MSF1.TextMatrix(MSF1.Row, 12) = dr.GetDouble(5)
                MSF1.TextMatrix(MSF1.Row, 13) = dr.GetDouble(5)
            Else
                MSF1.TextMatrix(MSF1.Row, 12) = 0
            End If
            If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then
                ' Here column 6 is TrnMIN.Series, so a stored series such as "A" is kept and not
                ' blanked.
                Issueseries = dr.GetString(6)
            Else
                Issueseries = ""
            End If
            If Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) Then
                cdIssueNo = dr.GetInt64(7)
            Else
                cdIssueNo = ""
            End If
            ' For series "A" and MIN number 12, column 14 reads "A 12", with a single space
            ' between the parts.
            MSF1.TextMatrix(MSF1.Row, 14) = Issueseries & Space(1) & cdIssueNo
            If Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) Then
                ' The MIN date uses the same day/month/year format as the header date.
                MSF1.TextMatrix(MSF1.Row, 16) = VB6.Format(dr.GetDateTime(8).Date, "dd/mm/yyyy")
            Else
                MSF1.TextMatrix(MSF1.Row, 16) = ""
            End If
            If Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) Then
                MSF1.TextMatrix(MSF1.Row, 18) = dr.GetInt64(9)
            Else
                MSF1.TextMatrix(MSF1.Row, 18) = ""
            End If
            If Convert.ToString(dr.GetValue(10)) <> " " And Not dr.IsDBNull(10) Then
                MSF1.TextMatrix(MSF1.Row, 20) = dr.GetInt64(10)
            Else
                MSF1.TextMatrix(MSF1.Row, 20) = ""
            End If
            If Convert.ToString(dr.GetValue(11)) <> " " And Not dr.IsDBNull(11) Then
                MSF1.TextMatrix(MSF1.Row, 22) = dr.GetDouble(11)
            Else
                MSF1.TextMatrix(MSF1.Row, 22) = 0.0
            End If
            If Convert.ToString(dr.GetValue(12)) <> " " And Not dr.IsDBNull(12) Then
                MSF1.TextMatrix(MSF1.Row, 24) = dr.GetDouble(12)
            Else
                MSF1.TextMatrix(MSF1.Row, 24) = 0.0
            End If
            If Convert.ToString(dr.GetValue(13)) <> " " And Not dr.IsDBNull(13) Then
                MSF1.TextMatrix(MSF1.Row, 26) = dr.GetInt64(13)
            Else
                MSF1.TextMatrix(MSF1.Row, 26) = ""
            End If
            If Convert.ToString(dr.GetValue(14)) <> " " And Not dr.IsDBNull(14) Then
                MSF1.TextMatrix(MSF1.Row, 28) = dr.GetInt64(14)
            Else
                MSF1.TextMatrix(MSF1.Row, 28) = ""
            End If
            ' These are reset per row, the same way as in the first loop, so each row's quantities
            ' start from zero.
            masterqty1 = 0
            actualbalQty1 = 0
            total1 = 0
            If Convert.ToString(dr.GetValue(16)) <> " " And Not dr.IsDBNull(16) Then
                masterqty1 = dr.GetDouble(16)
            Else
                masterqty1 = 0.0
            End If
            If Convert.ToString(dr.GetValue(17)) <> " " And Not dr.IsDBNull(17) Then
                MSF1.TextMatrix(MSF1.Row, 1) = dr.GetInt64(17)
            Else
                MSF1.TextMatrix(MSF1.Row, 1) = 0
            End If
            ' Worked the same way as the first loop: ISSRETURN 8 and RetQty 3 give a balance of 5
            ' in column 9. A closing quantity of 12 then gives 7 in column 11.
            actualbalQty1 = masterqty1 - Val(MSF1.TextMatrix(MSF1.Row, 12))
            MSF1.TextMatrix(MSF1.Row, 9) = actualbalQty1.ToString()
            total1 = Val(MSF1.TextMatrix(MSF1.Row, 10)) - Val(MSF1.TextMatrix(MSF1.Row, 9))
            MSF1.TextMatrix(MSF1.Row, 11) = total1.ToString
            ' This leaves one blank row after the last line from either query, because Rows always
            ' runs one ahead of the filled rows.
            MSF1.Rows += 1
            MSF1.Row += 1
        Loop
        cn.Close()
        ' The left outer joins return a row whenever the return entry exists, even if its user or
        ' host record is missing. Unlike the other queries, this one has no IsEditDel filter.
        sql = "SELECT MstAddUser.UserNm, TrnReturn.UserDt, MstHost.HostNm " & _
        "FROM TrnReturn LEFT OUTER JOIN " & _
        "MstHost ON TrnReturn.Host = MstHost.Id LEFT OUTER JOIN " & _
        "MstAddUser ON TrnReturn.CdUser = MstAddUser.CdUser WHERE TrnReturn.EntNo = '" & issretentno.ToString() & "'"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        ' If no row comes back, the title is left as it was and username and hostname keep their
        ' earlier values.
        If dr.Read() Then
            Me.Text = "Issuereturnnote"
            If Not IsDBNull(dr.GetValue(0)) Then
                ' A missing user or host becomes "NONE", so the title always has something in
                ' those two places.
                username = dr.GetString(0)
            Else
                username = "NONE"
            End If
            If Not IsDBNull(dr.GetValue(2)) Then
                hostname = dr.GetString(2)
            Else
                hostname = "NONE"
            End If
            ' The title is "Issuereturnnote", ten spaces, the user name, five spaces, UserDt
            ' converted by CStr using the current culture's date format, five spaces, and the host
            ' name. For example, a missing user and host give "NONE" in both places.
            Me.Text = Me.Text & Space(10) & username & Space(5) & CStr(dr.GetDateTime(1)) & Space(5) & hostname
        End If
        ' Closing cn here leaves the connection closed for the next caller, which matches the
        ' close-before-open pattern used at the start.
        cn.Close()


    End Sub
End Class
End Namespace
