' Handles Enter keys on the issue-return form. Enter on the issue-number field checks a
' "Series-Number" reference against TrnIssue and refuses the return if any sub-issue line has a
' negative quantity. It then shows the department, sets NULL return quantities to zero, and fills
' grid MSF1 from two queries before passing control to SetTextBox1. Enter on the return-series
' field proposes the next return number in insert mode, and Enter on the return number moves focus
' to the date. All handlers share the form-level cn, cmd, dr and sql, closing and reopening cn
' before each query so only one reader is open at a time.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_IssueReturn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only on Enter. Splits the typed reference at hyphens, checks that the issue exists,
    ''' then loads its lines into MSF1 and positions the grid for editing.
    ''' </summary>
    Private Sub gridtxtissueno_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtissueno.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            Dim arr() As String = gridtxtissueno.TextBox1.Text.Split(New Char() {"-"c})
            ' Setting Rows to 1 and then 2 removes every earlier data row and leaves one blank row
            ' under the header. This happens before the empty-text check, so pressing Enter on an
            ' empty box still clears the grid.
            MSF1.Rows = 1 : MSF1.Rows = 2
            If gridtxtissueno.TextBox1.Text = "" Then Exit Sub
            ' At least one hyphen is required. "IS-12" gives Series "IS" and number "12"; for
            ' "A-1-2" only the first two parts are used.
            If arr.Length > 1 Then
                sql = "SELECT * FROM TrnIssue WHERE Series = @Series AND CdIssueNo = @CdIssueNo"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@Series", arr(0))
                cmd.Parameters.AddWithValue("@CdIssueNo", arr(1))

                dr = cmd.ExecuteReader
                ' A returned row only confirms that the issue exists; none of its columns are read
                ' here.
                If dr.Read Then

                Else
                    MsgBox("Please Check The Issue No. & Enter The Issue No. Valid Format EX. ( IS-" & gridtxtissueno.TextBox1.Text & " ) !!", MsgBoxStyle.Information, MsgTitle)
                    gridtxtissueno.TextBox1.Focus()
                    cn.Close() : Exit Sub
                End If
            Else
                MsgBox("Please Check The Issue No. & Enter The Issue No. Valid Format EX. ( IS-" & gridtxtissueno.TextBox1.Text & " ) !!", MsgBoxStyle.Information, MsgTitle)
                gridtxtissueno.TextBox1.Focus()
                cn.Close() : Exit Sub
            End If
            cn.Close()
            txtslipno.Text = gridtxtissueno.TextBox1.Text
            ' Splitting the same text again gives the same two parts already checked above, so
            ' arr1(1) exists.
            Dim arr1() As String = gridtxtissueno.TextBox1.Text.Split(New Char() {"-"c})
            Dim ser As String = arr1(0)
            Dim issno As String = arr1(1)
            Dim Entno As String = ""
            ' Only current rows (IsEditDel 'C') count. If none matches, Entno stays empty and the
            ' next query searches for that empty entry number.
            cmd = New SqlCommand("SELECT ENTNO FROM TRNISSUE WHERE TrnIssue.IsEditDel = 'C' AND dbo.TrnIssue.Series = @Series AND dbo.TrnIssue.CdIssueNo = @CdIssueNo", cn)
            cmd.Parameters.AddWithValue("@Series", ser.ToString)
            cmd.Parameters.AddWithValue("@CdIssueNo", issno.ToString)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                Entno = dr.Item(0).ToString
            End If
            ' Any sub-issue line with a negative PQTY or ISSUE blocks the whole return, and the
            ' message names the first such item code the reader returns.
            cmd = New SqlCommand("SELECT CDITEM FROM TRNSUBISSUEL WHERE ENTNO=@EntNo  AND (PQTY<0 OR ISSUE<0)", cn)
            cmd.Parameters.AddWithValue("@EntNo", Entno.ToString)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                MsgBox("You Can Not Return This Issue Because Item No " & dr.Item(0).ToString & " Is Problematic")
                cn.Close() : Exit Sub
            End If
            ' The department comes from MstGen rows named DEPARTMENT and is limited to the current
            ' branch. If no row comes back, the label is cleared.
            cmd = New SqlCommand("SELECT dbo.MstGen.Name FROM  dbo.TrnIssue INNER JOIN dbo.MstGen ON dbo.TrnIssue.CdDept = dbo.MstGen.MstID WHERE dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIssue.IsEditDel = 'C' AND dbo.TrnIssue.Series = @Series AND dbo.TrnIssue.CdIssueNo = @CdIssueNo AND TrnIssue.Branchno=@Branchno", cn)
            cmd.Parameters.AddWithValue("@Series", ser.ToString)
            cmd.Parameters.AddWithValue("@CdIssueNo", issno.ToString)
            cmd.Parameters.AddWithValue("@Branchno", branchno)
            cn.Close()
            cn.Open()

            dr = cmd.ExecuteReader

            If dr.Read Then
                ' Convert.ToString of a DBNull gives an empty string, so NULL is caught by
                ' IsDBNull; a value of a single space is also shown as blank.
                If Not System.Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                    LBLEFTheadname.Text = dr.GetString(0)
                Else
                    LBLEFTheadname.Text = ""
                End If
            Else
                LBLEFTheadname.Text = ""
            End If
            cn.Close()
            ' This update covers the whole TrnMINL table, not only the chosen issue; the
            ' affected-row count goes into ins and is not checked.
            sql = "update TrnMINL set Issrqty = 0 where Issrqty IS NULL"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            ins = cmd.ExecuteNonQuery
            cn.Close()
            Dim k As Integer
            ' Turns NULL ISSRETURN into 0 in every TrnSubIssueL row. Otherwise the expression
            ' Issue - ISSRETURN in the grid queries would be NULL for lines that were never
            ' returned.
            cmd = New SqlCommand("UPDATE TrnSubIssueL SET ISSRETURN=0 WHERE ISSRETURN IS NULL", cn)
            cn.Close() : cn.Open()
            k = cmd.ExecuteNonQuery()
            cn.Close()
            ' Loads the issue's lines with the unit name from MstGen, keeping only MIN lines whose
            ' EntNo divided by 1000000 and negated equals the branch. Column 4 is the issued
            ' quantity and column 10 is what is still returnable. For Issue 10 and ISSRETURN 4,
            ' grid columns 10, 11 and 9 show "10.00", "6.00" and "4.00".
            cmd = New SqlCommand("SELECT  DISTINCT dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.MstItm.Unit, dbo.MstGen.Name, dbo.TrnSubIssueL.Issue, dbo.TrnSubIssueL.CdItem,dbo.TrnIssueL.CostHead, dbo.TrnSubIssueL.Rate, dbo.TrnSubIssueL.MINNo,  dbo.TrnSubIssueL.POENTNO,   dbo.TrnSubIssueL.Issue - dbo.TrnSubIssueL.ISSRETURN AS ISSUE, dbo.TrnSubIssueL.ISSRETURN,dbo.TrnSubIssueL.AutoNo FROM dbo.TrnIssueL INNER JOIN dbo.TrnIssue ON dbo.TrnIssueL.EntNo = dbo.TrnIssue.EntNo INNER JOIN dbo.MstItm INNER JOIN dbo.TrnSubIssueL ON dbo.MstItm.CdItem = dbo.TrnSubIssueL.CdItem INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID ON dbo.TrnIssueL.EntNo = dbo.TrnSubIssueL.EntNo AND  dbo.TrnIssueL.CdItem = dbo.TrnSubIssueL.CdItem INNER JOIN dbo.TrnMINL ON dbo.TrnSubIssueL.MINNo = dbo.TrnMINL.EntNo AND dbo.MstItm.CdItem = dbo.TrnMINL.CdItem WHERE dbo.TrnIssue.Series = @Series AND dbo.TrnIssue.CdIssueNo = @CdIssueNo AND dbo.TrnIssue.IsEditDel = 'C' and dbo.TrnMINL.IsEditDel = 'C' AND dbo.MstItm.Data = 'ITM' AND  dbo.TrnMINL.EntNo / 1000000 * - 1 =@Branch  AND dbo.MstGen.MstName = 'UNIT' ORDER BY dbo.TrnSubIssueL.AutoNo", cn)
            cmd.Parameters.AddWithValue("@Series", ser.ToString)
            cmd.Parameters.AddWithValue("@CdIssueNo", issno.ToString)
            cmd.Parameters.AddWithValue("@Branch", branch.ToString)

            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader

            ' Each reader row is written at the current MSF1.Row. The grid then grows by one row
            ' and the cursor moves down, so a blank row always stays at the bottom for the next
            ' write.
            Do While dr.Read
                ' Column 0 holds the running row number.
                MSF1.TextMatrix(MSF1.Row, 0) = MSF1.Row
                If Not System.Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                    MSF1.TextMatrix(MSF1.Row, 2) = dr.GetString(0)
                Else
                    MSF1.TextMatrix(MSF1.Row, 2) = ""
                End If

                If Not System.Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                    MSF1.TextMatrix(MSF1.Row, 4) = dr.GetString(1)
                Else
                    MSF1.TextMatrix(MSF1.Row, 4) = ""
                End If

                If Not System.Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                    MSF1.TextMatrix(MSF1.Row, 6) = dr.GetString(2)
                Else
                    MSF1.TextMatrix(MSF1.Row, 6) = ""
                End If

                If Not System.Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                    MSF1.TextMatrix(MSF1.Row, 8) = dr.GetString(3)
                Else
                    MSF1.TextMatrix(MSF1.Row, 8) = ""
                End If
                If Not System.Convert.ToString(dr.GetValue(4)) = " " And Not dr.IsDBNull(4) Then
                    ' Quantities are read with GetDouble and formatted to two decimals.
                    MSF1.TextMatrix(MSF1.Row, 10) = VB6.Format(dr.GetDouble(4), "0.00")
                Else
                    MSF1.TextMatrix(MSF1.Row, 10) = ""
                End If

                If Not System.Convert.ToString(dr.GetValue(5)) = " " And Not dr.IsDBNull(5) Then
                    ' Item code goes to column 18 and cost head to column 20; NULL leaves them
                    ' blank.
                    MSF1.TextMatrix(MSF1.Row, 18) = dr.GetInt64(5)
                Else
                    MSF1.TextMatrix(MSF1.Row, 18) = ""
                End If
                If Not System.Convert.ToString(dr.GetValue(6)) = " " And Not dr.IsDBNull(6) Then
                    MSF1.TextMatrix(MSF1.Row, 20) = dr.GetInt64(6)

                Else
                    MSF1.TextMatrix(MSF1.Row, 20) = ""
                End If

                If Not System.Convert.ToString(dr.GetValue(7)) = " " And Not dr.IsDBNull(7) Then
                    MSF1.TextMatrix(MSF1.Row, 22) = VB6.Format(dr.GetDouble(7), "0.00")
                Else
                    MSF1.TextMatrix(MSF1.Row, 22) = ""
                End If

                If Not System.Convert.ToString(dr.GetValue(8)) = " " And Not dr.IsDBNull(8) Then
                    ' MINNo goes to column 26 and POENTNO to column 28, both as plain numbers.
                    MSF1.TextMatrix(MSF1.Row, 26) = dr.GetInt64(8)
                Else
                    MSF1.TextMatrix(MSF1.Row, 26) = ""
                End If
                If Not System.Convert.ToString(dr.GetValue(9)) = " " And Not dr.IsDBNull(9) Then
                    MSF1.TextMatrix(MSF1.Row, 28) = dr.GetDouble(9)
                Else
                    MSF1.TextMatrix(MSF1.Row, 28) = ""
                End If
                If Not System.Convert.ToString(dr.GetValue(10)) = " " And Not dr.IsDBNull(10) Then
                    MSF1.TextMatrix(MSF1.Row, 11) = VB6.Format(dr.GetDouble(10), "0.00")
                Else
                    ' Unlike the other columns, a missing returnable or returned quantity is
                    ' written as 0 rather than left blank.
                    MSF1.TextMatrix(MSF1.Row, 11) = 0
                End If
                If Not System.Convert.ToString(dr.GetValue(11)) = " " And Not dr.IsDBNull(11) Then
                    MSF1.TextMatrix(MSF1.Row, 9) = VB6.Format(dr.GetDouble(11), "0.00")
                Else
                    MSF1.TextMatrix(MSF1.Row, 9) = 0
                End If
                If Not System.Convert.ToString(dr.GetValue(12)) = " " And Not dr.IsDBNull(12) Then
                    ' AutoNo goes to hidden-style column 1, in the same order the query sorted on.
                    MSF1.TextMatrix(MSF1.Row, 1) = dr.GetInt64(12)
                Else
                    MSF1.TextMatrix(MSF1.Row, 1) = 0
                End If

                MSF1.Rows = MSF1.Rows + 1
                MSF1.Row = MSF1.Row + 1
            Loop
            cn.Close()
            ' Second pass over the same issue, joined to the TrnMIN header and limited by Branchno
            ' on both TrnIssue and TrnMIN. It adds the MIN series, number and date. Its rows are
            ' appended below the rows written by the first loop, because MSF1.Row is not reset in
            ' between.
            cmd = New SqlCommand("SELECT DISTINCT dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.MstItm.Unit, dbo.MstGen.Name, dbo.TrnSubIssueL.Issue, dbo.TrnMIN.Series,dbo.TrnMIN.CdMINNo, dbo.TrnMIN.MINDt, dbo.TrnSubIssueL.CdItem, dbo.TrnIssueL.CostHead, dbo.TrnSubIssueL.Rate, dbo.TrnSubIssueL.MINNo,dbo.TrnSubIssueL.POENTNO,  dbo.TrnSubIssueL.Issue - dbo.TrnSubIssueL.ISSRETURN AS ISSUE, dbo.TrnSubIssueL.ISSRETURN, dbo.TrnSubIssueL.POENTNO,dbo.TrnSubIssueL.AutoNo FROM dbo.TrnIssueL INNER JOIN dbo.TrnIssue ON dbo.TrnIssueL.EntNo = dbo.TrnIssue.EntNo INNER JOIN dbo.TrnMIN INNER JOIN dbo.MstItm INNER JOIN dbo.TrnSubIssueL ON dbo.MstItm.CdItem = dbo.TrnSubIssueL.CdItem INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID ON dbo.TrnMIN.EntNo = dbo.TrnSubIssueL.MINNo ON  dbo.TrnIssueL.EntNo = dbo.TrnSubIssueL.EntNo AND dbo.TrnIssueL.CdItem = dbo.TrnSubIssueL.CdItem WHERE  dbo.TrnIssue.Series = @Series AND dbo.TrnIssue.CdIssueNo = @CdIssueNo AND dbo.TrnIssue.IsEditDel = 'C' AND dbo.TrnIssue.Branchno = @Branchno and dbo.MstGen.MstName = 'UNIT' AND dbo.TrnMIN.IsEditDel = 'C' AND dbo.TrnMIN.Branchno = @Branchno AND dbo.MstItm.Data = 'ITM' ORDER BY dbo.TrnSubIssueL.AutoNo", cn)
            cmd.Parameters.AddWithValue("@Series", ser.ToString)
            cmd.Parameters.AddWithValue("@CdIssueNo", issno.ToString)
            cmd.Parameters.AddWithValue("@Branchno", branchno)

            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader

            Dim min1 As String
            Dim proj2 As String
            ' Reader indexes shift by three here because columns 5 to 7 are MIN series, number and
            ' date.
            Do While dr.Read
                MSF1.TextMatrix(MSF1.Row, 0) = MSF1.Row
                If Not System.Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                    MSF1.TextMatrix(MSF1.Row, 2) = dr.GetString(0)
                Else
                    MSF1.TextMatrix(MSF1.Row, 2) = ""
                End If

                If Not System.Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                    MSF1.TextMatrix(MSF1.Row, 4) = dr.GetString(1)
                Else
                    MSF1.TextMatrix(MSF1.Row, 4) = ""
                End If

                If Not System.Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                    MSF1.TextMatrix(MSF1.Row, 6) = dr.GetString(2)
                Else
                    MSF1.TextMatrix(MSF1.Row, 6) = ""
                End If

                If Not System.Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                    MSF1.TextMatrix(MSF1.Row, 8) = dr.GetString(3)
                Else
                    MSF1.TextMatrix(MSF1.Row, 8) = ""
                End If
                If Not System.Convert.ToString(dr.GetValue(4)) = " " And Not dr.IsDBNull(4) Then
                    MSF1.TextMatrix(MSF1.Row, 10) = VB6.Format(dr.GetDouble(4), "0.00")
                Else
                    MSF1.TextMatrix(MSF1.Row, 10) = ""
                End If
                If Not System.Convert.ToString(dr.GetValue(5)) = " " And Not dr.IsDBNull(5) Then
                    min1 = dr.GetString(5)
                Else
                    min1 = ""
                End If

                If Not System.Convert.ToString(dr.GetValue(6)) = " " And Not dr.IsDBNull(6) Then
                    ' The MIN number is read as Int64 and stored in the string proj2, so a NULL
                    ' becomes an empty string rather than 0.
                    proj2 = dr.GetInt64(6)
                Else
                    proj2 = ""
                End If
                ' Column 14 joins the series and number with one space, e.g. series "MN" and
                ' number 57 become "MN 57"; when both are missing it holds a single space.
                MSF1.TextMatrix(MSF1.Row, 14) = min1 & Space(1) & proj2

                If Not System.Convert.ToString(dr.GetValue(7)) = " " And Not dr.IsDBNull(7) Then
                    ' VB6.Format treats mm after dd as the month, giving day/month/year text in
                    ' column 16.
                    MSF1.TextMatrix(MSF1.Row, 16) = VB6.Format(dr.GetDateTime(7).Date, "dd/mm/yyyy")
                Else
                    MSF1.TextMatrix(MSF1.Row, 16) = ""
                End If

                If Not System.Convert.ToString(dr.GetValue(8)) = " " And Not dr.IsDBNull(8) Then
                    MSF1.TextMatrix(MSF1.Row, 18) = dr.GetInt64(8)
                Else
                    MSF1.TextMatrix(MSF1.Row, 18) = ""
                End If
                If Not System.Convert.ToString(dr.GetValue(9)) = " " And Not dr.IsDBNull(9) Then
                    MSF1.TextMatrix(MSF1.Row, 20) = dr.GetInt64(9)
                Else
                    MSF1.TextMatrix(MSF1.Row, 20) = ""
                End If
                If Not System.Convert.ToString(dr.GetValue(10)) = " " And Not dr.IsDBNull(10) Then
                    MSF1.TextMatrix(MSF1.Row, 22) = VB6.Format(dr.GetDouble(10), "0.00")
                Else
                    MSF1.TextMatrix(MSF1.Row, 22) = ""
                End If
                If Not System.Convert.ToString(dr.GetValue(11)) = " " And Not dr.IsDBNull(11) Then
                    MSF1.TextMatrix(MSF1.Row, 26) = dr.GetInt64(11)
                Else
                    MSF1.TextMatrix(MSF1.Row, 26) = ""
                End If

                If Not System.Convert.ToString(dr.GetValue(12)) = " " And Not dr.IsDBNull(12) Then
                    ' POENTNO is read as a double and converted with Convert.ToInt64, which rounds
                    ' to the nearest whole number.
                    MSF1.TextMatrix(MSF1.Row, 28) = Convert.ToInt64(dr.GetDouble(12))
                Else
                    MSF1.TextMatrix(MSF1.Row, 28) = ""
                End If

                If Not System.Convert.ToString(dr.GetValue(13)) = " " And Not dr.IsDBNull(13) Then
                    MSF1.TextMatrix(MSF1.Row, 11) = VB6.Format(dr.GetDouble(13), "0.00")
                Else
                    MSF1.TextMatrix(MSF1.Row, 11) = 0
                End If
                If Not System.Convert.ToString(dr.GetValue(14)) = " " And Not dr.IsDBNull(14) Then
                    MSF1.TextMatrix(MSF1.Row, 9) = VB6.Format(dr.GetDouble(14), "0.00")
                Else
                    MSF1.TextMatrix(MSF1.Row, 9) = 0
                End If

                ' Index 15 repeats POENTNO, so AutoNo is at 16.
                If Not System.Convert.ToString(dr.GetValue(16)) = " " And Not dr.IsDBNull(16) Then
                    MSF1.TextMatrix(MSF1.Row, 1) = dr.GetInt64(16)
                Else
                    MSF1.TextMatrix(MSF1.Row, 1) = 0
                End If

                MSF1.Rows = MSF1.Rows + 1
                MSF1.Row = MSF1.Row + 1
            Loop
            cn.Close()
            ' After loading, the cursor goes back to the first data row at column 12 so
            ' SetTextBox1 starts editing there.
            MSF1.Col = 12
            MSF1.Row = 1
            ' g is set to 1 only when the search panel is hidden; otherwise it keeps its earlier
            ' value.
            If panelsearch.Visible = False Then
                g = 1
            End If
            ' v becomes 2, one past the row just selected.
            v = MSF1.Row + 1
            Call SetTextBox1()
        End If
    End Sub

    Private Sub gridtxtreturnseries_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtreturnseries.TKeyPress
        ' A typed space is removed by sending a backspace, so the series text holds no spaces.
        If Asc(e.KeyChar) = Keys.Space Then SendKeys.Send("{backspace}")
        If Asc(e.KeyChar) = Keys.Enter Then
            ' code stays 0 unless the database holds an existing number.
            Dim code As Integer = 0

            If lblmode.Text = "INSERT MODE" Then
                ' MAX always returns exactly one row, so dr.Read succeeds even for a new series
                ' and the NULL branch handles the no-returns case. With a highest current RetNo of
                ' 41 for this series and branch, the box shows 42; with none, it shows 1.
                cmd = New SqlCommand("select max(RetNo) from TrnReturn where Series=@Series AND TrnReturn.IsEditDel='C' and TrnReturn.Branch=@Branchno", cn)
                cmd.Parameters.AddWithValue("@Series", gridtxtreturnseries.TextBox1.Text)
                cmd.Parameters.AddWithValue("@Branchno", branchno)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Not System.Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                        code = dr.GetInt64(0)
                        code = code + 1
                        txtissreturn.Text = code
                    Else
                        txtissreturn.Text = 1
                    End If
                End If
                cn.Close()
                LBMessage.Text = "Please Enter The Issue Return No."
                txtissreturn.Focus()
            Else


                LBMessage.Text = "Please Enter The Issue Return No."
                txtissreturn.Focus()
            End If
        End If
    End Sub

    Private Sub txtissreturn_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtissreturn.KeyPress
        ' Every keystroke is replaced by the character whose code onlynum returns for it, before
        ' the Enter check below sees it.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))

        ' Enter moves on to the return date without validating the number typed.
        If Asc(e.KeyChar) = Keys.Enter Then
            LBMessage.Text = "Please Enter The Issue Return Date."
            mktissuedt.Focus()
        End If
    End Sub

End Class
End Namespace
