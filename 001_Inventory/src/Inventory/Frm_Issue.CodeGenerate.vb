' Fills the issue form's numbering fields and switches its search panel. codegenerate finds the
' highest EntNo for the current branch in TrnIssue and writes the next one to txtcode. fillseries
' loads the issue series from MstProperty into gridtxtissueseries, then uses that series and
' branchno to put the next CdIssueNo into txtissueno. Each query closes the shared cn connection
' before opening it and closes it again afterwards.
Imports ProcBL
Imports System.Data.SqlClient
Imports excel = Microsoft.Office.Interop.Excel
Namespace Inventory
Partial Public Class Frm_Issue
    Inherits System.Windows.Forms.Form

    Private Sub btnsearchexit_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        panelmain.Show()
        panelsearch.Visible = False
    End Sub
    Private Sub btnsearch1_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        panelsearch.Show()
    End Sub
    Public Sub codegenerate()
        Try
            ' Rows match when EntNo divided by 1000000 equals the branch, so a branch's numbers
            ' are the branch followed by six digits. Read-uncommitted also reads rows that are not
            ' yet committed.
            cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select top 1 EntNo from TrnIssue where EntNo/1000000=@branch order by EntNo desc ", cn)
            cmd.Parameters.AddWithValue("@branch", Convert.ToString(branch))
            cn.Close()
            cn.Open()
            Dim maxcode As String = Convert.ToString(cmd.ExecuteScalar)
            If maxcode = "" Then

                ' When the branch has no entry yet, branch 12 starts at 12000001.
                txtcode.Text = Convert.ToString(branch) & "000001"

            Else

                ' Convert.ToInt64 holds EntNo for high branch numbers. Any failure here is passed
                ' on to the caller by the Catch.
                txtcode.Text = Convert.ToString(Convert.ToInt64(maxcode) + 1)

            End If
            cn.Close()
        Catch ex As Exception
            cn.Close()
            Throw
        End Try
        cn.Close()
    End Sub

    Public Sub fillseries()
        Dim max As Integer = 0
        cmd = New SqlCommand("select Provalt from MstProperty where Proform='SERIES' AND ProNm='Issue_Series'", cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' A null value reads as an empty string, and a single space counts as no value, so
            ' both cases leave the series empty.
            If Not Convert.ToString(dr.GetValue(0)) = " " And dr.IsDBNull(0) = False Then
                gridtxtissueseries.TextBox1.Text = dr.GetString(0)
                gridtxtissueseries.gridvis()
            Else
                gridtxtissueseries.TextBox1.Text = ""
                gridtxtissueseries.gridvis()
            End If
        End If
        cn.Close()
        ' This query must run after the series is set, since it filters on the textbox value.
        cmd = New SqlCommand("select max(CdIssueNo) from TrnIssue where Series=@series and TrnIssue.IsEditDel='C' and Branchno=@branchno", cn)
        cmd.Parameters.AddWithValue("@series", gridtxtissueseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@branchno", Convert.ToString(branchno))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If Not Convert.ToString(dr.GetValue(0)) = " " And dr.IsDBNull(0) = False Then
                ' MAX returns null when no rows match, which gives issue number 1; otherwise a
                ' maximum of 41 becomes 42.
                max = CInt(dr.GetInt64(0))
                max = max + 1
                txtissueno.Text = CStr(max)

            Else
                txtissueno.Text = "1"
            End If
        End If
        cn.Close()
    End Sub
End Class
End Namespace
