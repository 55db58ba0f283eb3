' Searches completed stock-issue entries for this form and lists them in the grid. searching reads
' the filter checkboxes and sort radio buttons, builds a parameterised SQL query into the shared
' cmd, and then calls findrecords. findrecords runs cmd over the shared connection cn and fills
' DGV, putting the entry number in cell 9. A double-click on a grid row then reads that cell and
' loads the entry through filltextbox. cmd, cn and dr are shared fields, so findrecords only works
' after searching has assigned cmd.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_Issue
    Inherits System.Windows.Forms.Form

#Region "\\\\\\\\\\\ MAIN SEARCH FUNCTION /////////////"

    ''' <summary>
    ''' Builds the WHERE part in Path, the GROUP BY in sqlstr and the ORDER BY in sqlstrr. It then
    ''' checks that each ticked filter has input before it runs any query.
    ''' </summary>
    Sub searching()

        g = 1
        Dim sqlstr As String = ""
        Dim sqlstrr As String = ""
        Dim Path As String = ""
        sqlstrr = ""

        Path = ""

        Dim fromdate1 As String
        Dim todate As String

        ' The picker texts become dd/mmm/yyyy strings that are passed as @FromDate and @ToDate, so
        ' SQL Server converts them to dates when it compares IssueDt.
        fromdate1 = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        todate = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")



        ' The issue-number filter has three forms: series only, number only, or both. If both
        ' boxes are empty, Path stays empty and the check further down reports the missing input.
        If chkissueno.Checked = True Then

            If Not txtsrchseries.Text = "" And txtsrchissueno.Text = "" Then
                Path = " where dbo.TrnIssue.Series=@Series and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIssue.IsEditDel = 'C' and TrnIssue.Branchno=@Branchno"


            ElseIf txtsrchseries.Text = "" And Not txtsrchissueno.Text = "" Then

                Path = " where dbo.TrnIssue.CdIssueNo=@IssueNo and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIssue.IsEditDel = 'C' and TrnIssue.Branchno=@Branchno"

            ElseIf Not txtsrchseries.Text = "" And Not txtsrchissueno.Text = "" Then

                Path = " where dbo.TrnIssue.Series=@Series and dbo.TrnIssue.CdIssueNo=@IssueNo and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIssue.IsEditDel = 'C' and TrnIssue.Branchno=@Branchno"
            Else : Path = ""
            End If
        End If

        ' Every filter fragment repeats the DEPARTMENT master, IsEditDel = 'C' and branch
        ' conditions. Whichever filter comes first can then open the WHERE clause by itself, and
        ' later filters are joined with "and".
        If chkdepart.Checked = True Then

            If Not gridsrchdepart.TextBox1.Text = "" Then

                If Path = "" Then

                    Path = " where dbo.MstGen.Name=@Department and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIssue.IsEditDel = 'C' and TrnIssue.Branchno=@Branchno "
                Else
                    Path = Path & " and dbo.MstGen.Name=@Department and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIssue.IsEditDel = 'C' and TrnIssue.Branchno=@Branchno"

                End If
            End If
        End If

        If chksearchitem.Checked = True Then

            If Not gridsrchitemwise.TextBox1.Text = "" Then

                If Path = "" Then
                    Path = " where dbo.MstItm.ItemNmE=@ItemName and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIssue.IsEditDel = 'C' AND MSTITM.DATA='ITM' and TrnIssue.Branchno=@Branchno "
                Else
                    Path = Path & " and dbo.MstItm.ItemNmE=@ItemName and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIssue.IsEditDel = 'C' AND  MSTITM.DATA='ITM' and TrnIssue.Branchno=@Branchno"
                End If
            End If
        End If

        If chkslipno.Checked = True Then

            If Not txtsrchslipno.Text = "" Then

                If Path = "" Then
                    Path = " where dbo.TrnIssue.SlipNo=@SlipNo and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIssue.IsEditDel = 'C' and TrnIssue.Branchno=@Branchno"
                Else
                    Path = Path & " and  dbo.TrnIssue.SlipNo=@SlipNo and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIssue.IsEditDel = 'C' and TrnIssue.Branchno=@Branchno"
                End If
            End If
        End If

        ' Grouping is needed because the query sums TrnIssueL.Amt per issue header. This GROUP BY
        ' is only used by the filtered query, and the unfiltered query carries its own.
        If chkissueno.Checked = True Or chkdepart.Checked = True Or chksearchitem.Checked = True Or chkdatewise.Checked = True Or chkslipno.Checked = True Then
            sqlstr = " GROUP BY dbo.TrnIssue.Series, dbo.TrnIssue.CdIssueNo, dbo.TrnIssue.SlipNo, dbo.TrnIssue.IssueDt, dbo.MstGen.Name, dbo.TrnIssue.EntNo,TrnIssue.MachineId, TrnIssue.CdFinishGoods, TrnIssue.IssueHead,TrnIssue.Issuetyp"
        End If

        If chkdatewise.Checked = True Then


            ' Both picker texts must be non-empty before the date range is added. With chkdatewise
            ' ticked but either picker empty, no date condition is applied.
            If Not dtpickerto.Text = "" And Not dtpickerfrom.Text = "" Then

                If Path = "" Then
                    Path = " where  dbo.TrnIssue.IssueDt between @FromDate and @ToDate and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIssue.IsEditDel = 'C' and TrnIssue.Branchno=@Branchno"
                Else
                    Path = Path & " and  dbo.TrnIssue.IssueDt between @FromDate and @ToDate and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIssue.IsEditDel = 'C' and TrnIssue.Branchno=@Branchno"

                End If
            End If
        End If

        ' sqlstrr is empty when this point is first reached, so each sort option writes a single
        ' ORDER BY in ascending or descending order, chosen by rbascending.
        If rbdtnslipno.Checked = True Then
            If sqlstrr = "" Then
                If rbascending.Checked = True Then
                    sqlstrr = " order by TrnIssue.IssueDt,TrnIssue.EntNo,dbo.TrnIssue.SlipNo asc"
                Else
                    sqlstrr = " order by TrnIssue.IssueDt,TrnIssue.EntNo,dbo.TrnIssue.SlipNo desc"
                End If
            Else
                If rbascending.Checked = True Then
                    sqlstrr = sqlstrr & " order by TrnIssue.IssueDt,TrnIssue.EntNo,dbo.TrnIssue.SlipNo asc"
                Else
                    sqlstrr = sqlstrr & " order by TrnIssue.IssueDt,TrnIssue.EntNo,dbo.TrnIssue.SlipNo desc"
                End If
            End If
        End If

        If rbdtnissueno.Checked = True Then
            If sqlstrr = "" Then
                If rbascending.Checked = True Then
                    sqlstrr = " order by dbo.TrnIssue.CdIssueNo asc"
                Else
                    sqlstrr = " order by dbo.TrnIssue.CdIssueNo desc"
                End If
            Else
                If rbascending.Checked = True Then
                    sqlstrr = " order by dbo.TrnIssue.CdIssueNo asc"

                Else
                    sqlstrr = sqlstrr & " order by dbo.TrnIssue.CdIssueNo desc"
                End If
            End If
        End If

        ' Sorts by the raw department name (MstGen.Name), not by the combined Name column that the
        ' SELECT builds.
        If rbdtndepart.Checked = True Then
            If sqlstrr = "" Then
                If rbascending.Checked = True Then
                    sqlstrr = " order by dbo.MstGen.Name asc"
                Else
                    sqlstrr = " order by dbo.MstGen.Name desc"
                End If
            Else
                If rbascending.Checked = True Then
                    sqlstrr = sqlstrr & " order by dbo.MstGen.Name asc"
                Else
                    sqlstrr = sqlstrr & " order by dbo.MstGen.Name desc"
                End If
            End If
        End If

        If rbdtndate.Checked = True Then
            If Path = "" Then
                If rbascending.Checked = True Then
                    sqlstrr = " order by dbo.TrnIssue.IssueDt asc"
                Else
                    sqlstrr = " order by dbo.TrnIssue.IssueDt desc"
                End If
            Else
                If rbascending.Checked = True Then
                    sqlstrr = sqlstrr & " order by dbo.TrnIssue.IssueDt asc"
                Else
                    sqlstrr = sqlstrr & " order by dbo.TrnIssue.IssueDt desc"
                End If
            End If
        End If


        ' Validation runs only after the clauses are built. Any ticked filter whose input is empty
        ' shows a message, moves focus to that input and runs no query.
        If chkissueno.Checked = True And txtsrchseries.Text = "" And txtsrchissueno.Text = "" Then
            MsgBox("Please Enter The Issue Series.", , MsgTitle)
            txtsrchseries.Focus()
        ElseIf chkissueno.Checked = True And txtsrchissueno.Text = "" And txtsrchseries.Text = "" Then
            MsgBox("Please Enter The Issue No.", , MsgTitle)
            txtsrchissueno.Focus()
        ElseIf chkdepart.Checked = True And gridsrchdepart.TextBox1.Text = "" Then
            MsgBox("Please Enter The Department Name", , MsgTitle)
            gridsrchdepart.Focus()
        ElseIf chksearchitem.Checked = True And gridsrchitemwise.TextBox1.Text = "" Then
            MsgBox("Please Enter The Item Name", , MsgTitle)
            gridsrchitemwise.TextBox1.Focus()
        ElseIf chkslipno.Checked = True And txtsrchslipno.Text = "" Then
            MsgBox("Please Enter The Slip No", , MsgTitle)
            txtsrchslipno.Focus()
        Else


            ' When at least one filter is ticked, the filtered SELECT is joined with Path, the
            ' GROUP BY and the ORDER BY.
            If chkissueno.Checked = True Or chkdepart.Checked = True Or chksearchitem.Checked = True Or chkdatewise.Checked = True Or chkslipno.Checked = True Then
                'BY DATE AND BY ISSUE NO AND BY DEPARTMENT WISE

                sqlstr = "SELECT  dbo.TrnIssue.Series, dbo.TrnIssue.CdIssueNo, dbo.TrnIssue.SlipNo, dbo.TrnIssue.IssueDt, dbo.MstGen.Name, Round(SUM(dbo.TrnIssueL.Amt),2) AS Amount,dbo.TrnIssue.EntNo, TrnIssue.MachineId, TrnIssue.CdFinishGoods, (SELECT abc1 = CASE WHEN MstGen.Name = 'NONE' THEN (select typ = CASE WHEN TrnIssue.IssueTyp='GTPS' THEN 'GATE PASS' Else '' End) ELSE MstGen.Name END) + (SELECT abc2 = CASE WHEN TrnIssue.MachineId = '0' THEN '' ELSE TrnIssue.MachineId END) + (SELECT abc3 = CASE WHEN TrnIssue.CdFinishGoods = '0' THEN '' ELSE TrnIssue.CdFinishGoods END) AS Name, TrnIssue.IssueHead FROM dbo.TrnIssue INNER JOIN dbo.MstGen ON dbo.TrnIssue.CdDept = dbo.MstGen.MstID INNER JOIN dbo.TrnIssueL ON dbo.TrnIssue.EntNo = dbo.TrnIssueL.EntNo INNER JOIN dbo.MstItm ON dbo.TrnIssueL.CdItem = dbo.MstItm.CdItem" & Path & sqlstr & sqlstrr
                cmd = New SqlCommand(sqlstr, cn)
                ' Every parameter is bound whatever Path contains, so each placeholder has a value
                ' in any mix of filters. Values for filters that are not used are simply ignored
                ' by the query.
                cmd.Parameters.AddWithValue("@Series", txtsrchseries.Text)
                cmd.Parameters.AddWithValue("@IssueNo", txtsrchissueno.Text)
                cmd.Parameters.AddWithValue("@Department", gridsrchdepart.TextBox1.Text)
                cmd.Parameters.AddWithValue("@ItemName", gridsrchitemwise.TextBox1.Text)
                cmd.Parameters.AddWithValue("@SlipNo", txtsrchslipno.Text)
                cmd.Parameters.AddWithValue("@FromDate", fromdate1)
                cmd.Parameters.AddWithValue("@ToDate", todate)
                ' A Nothing branchno is sent as an empty string.
                cmd.Parameters.AddWithValue("@Branchno", If(branchno, ""))

                Call findrecords()
            Else
                ' With no filter ticked, the query lists all completed issues of the branch. It
                ' has the same first ten columns and keeps the chosen ORDER BY.
                sqlstr = "SELECT TrnIssue.Series, TrnIssue.CdIssueNo, TrnIssue.SlipNo, TrnIssue.IssueDt, MstGen.Name, Round(SUM(TrnIssueL.Amt),2) AS Amount, TrnIssue.EntNo,  TrnIssue.MachineId, TrnIssue.CdFinishGoods, (SELECT abc1 = CASE WHEN MstGen.Name = 'NONE' THEN (select typ = CASE WHEN TrnIssue.IssueTyp='GTPS' THEN 'GATE PASS' Else '' End) ELSE MstGen.Name END) +  (SELECT abc2 = CASE WHEN TrnIssue.MachineId = '0' THEN '' ELSE TrnIssue.MachineId END) + (SELECT abc3 = CASE WHEN TrnIssue.CdFinishGoods = '0' THEN '' ELSE TrnIssue.CdFinishGoods END) AS Name FROM TrnIssue INNER JOIN MstGen ON TrnIssue.CdDept = MstGen.MstID INNER JOIN TrnIssueL ON TrnIssue.EntNo = TrnIssueL.EntNo INNER JOIN MstItm ON TrnIssueL.CdItem = MstItm.CdItem WHERE MstGen.MstName = 'DEPARTMENT' AND TrnIssue.IsEditDel = 'C' AND TrnIssue.Branchno = @Branchno GROUP BY TrnIssue.Series, TrnIssue.CdIssueNo, TrnIssue.SlipNo, TrnIssue.IssueDt, MstGen.Name, TrnIssue.EntNo, TrnIssue.MachineId,  TrnIssue.CdFinishGoods,TrnIssue.Issuetyp" + sqlstrr
                cmd = New SqlCommand(sqlstr, cn)
                cmd.Parameters.AddWithValue("@Branchno", If(branchno, ""))


                'OVERALL Private NO DATE, NO DEPARTMENT


                Call findrecords()

            End If
        End If
    End Sub
#End Region

#Region "\\\\\\\\\\\ SEARCHING RECORDS /////////////"

    ''' <summary>
    ''' Runs the shared cmd built by searching and rewrites DGV from row 0. It keeps a running total
    ''' of the Amount column and shows it in lbltotal.
    ''' </summary>
    Sub findrecords()

        Dim Nrow As Integer = 0
        Dim Ncol As Integer = 0
        Dim tot As Double = 0
        Dim t As String
        Dim t1 As String
        ' Closing before opening means Open succeeds whether cn was left open or closed by earlier
        ' code.
        cn.Close()
        cn.Open()

        dr = cmd.ExecuteReader()

        ' The grid is cleared first, so Nrow, which starts at 0, matches the index of each row
        ' added below.
        DGV.Rows.Clear()

        Do While dr.Read

            With DGV
                .Rows.Add()
                Ncol = 0

                ' A value that is a single space or DBNull is shown as empty. Cell 0 joins the
                ' series and issue number with two spaces, so series "A" and number 15 give "A
                ' 15".
                If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then t = dr.GetString(0) Else t = ""
                If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then t1 = dr.GetInt64(1) Else t1 = ""
                .Rows(Nrow).Cells(Ncol).Value = t & Space(2) & t1


                ' The fields go to grid columns 0, 2, 4, 6, 8 and 9. The Ncol steps of 2, 2, 2, 2
                ' and 1 give that layout, so changing either the grid columns or these steps moves
                ' the data.
                Ncol = Ncol + 2
                If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then .Rows(Nrow).Cells(Ncol).Value = dr.GetString(2) Else .Rows(Nrow).Cells(Ncol).Value = ""


                Ncol = Ncol + 2
                ' The issue date is shown as dd/mm/yyyy without the time part.
                If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then .Rows(Nrow).Cells(Ncol).Value = VB6.Format(dr.GetDateTime(3).Date, "dd/mm/yyyy") Else .Rows(Nrow).Cells(Ncol).Value = ""

                Ncol = Ncol + 2
                If Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) Then .Rows(Nrow).Cells(Ncol).Value = dr.GetString(9) Else .Rows(Nrow).Cells(Ncol).Value = ""

                Ncol = Ncol + 2
                ' Only non-empty amounts are added to tot. For example, rows of 10.5 and 4.25 with
                ' one empty amount show 14.75 in lbltotal.
                If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then .Rows(Nrow).Cells(Ncol).Value = dr.GetDouble(5) : tot = tot + dr.GetDouble(5) Else .Rows(Nrow).Cells(Ncol).Value = ""

                Ncol = Ncol + 1
                ' EntNo goes into cell 9, which is the cell that DGV_DoubleClick reads to reload
                ' the entry.
                If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then .Rows(Nrow).Cells(Ncol).Value = dr.GetInt64(6) Else .Rows(Nrow).Cells(Ncol).Value = ""

            End With

            Nrow = Nrow + 1

        Loop

        lbltotal.Text = tot
        ' Closing cn also ends the use of dr, and the next findrecords call reopens the
        ' connection.
        cn.Close()
        DGV.Focus()

    End Sub

#End Region

#Region "\\\\\\\\\\\ DOUBLE CLICK /////////////"

    ''' <summary>
    ''' Loads the double-clicked row's entry into the edit fields through filltextbox. It does
    ''' nothing when no row is current or when cell 9 is empty.
    ''' </summary>
    Private Sub DGV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick

        If DGV.CurrentRow Is Nothing Then Exit Sub

        Dim EntIssue1 As String = DGV.CurrentRow.Index
        EntIssue1 = Convert.ToString(Convert.ToInt16(EntIssue1))
        ' Cell 9 holds the EntNo that findrecords wrote. entissue is a form-level field, so the
        ' loaded entry number is kept after this handler returns.
        entissue = DGV.Rows(EntIssue1).Cells(9).Value
        If entissue = "" Then
        Else
            filltextbox(entissue)
            ' After loading, focus goes to the issue date if that control is enabled, and to the
            ' slip number otherwise.
            If mktissuedt.Enabled = True Then
                mktissuedt.Focus()
            Else
                txtslipno.Focus()
            End If
        End If

    End Sub


#End Region


End Class
End Namespace
