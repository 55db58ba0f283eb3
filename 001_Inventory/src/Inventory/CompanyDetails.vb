' Lists the companies the current user may open, then records the chosen company, its accounting
' period and its number in shared variables, opens the main window and appends a login line to a
' log file. Loading calls condb and Serverdate before fill, which queries the shared connection cn
' and fills the grid. A double-click or Enter on a row takes the same selection path. Closing this
' form ends the application, but picking a company only hides it.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Public Class CompanyDetails
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader

    Private Sub CompanyDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call condb()
        Call Serverdate()
        fill()
    End Sub 'Load

    Sub fill()
        Dim I As Integer = 0
        Dim j As Integer = 0
        Dim fromDateText As String
        Dim toDateText As String

        ' Administrators see every row of mstcmp; others see only companies linked to their user
        ' code through URights, with DISTINCT removing duplicate links.
        If ADminlog = True Then
            cmd = New SqlCommand("select CmpNme,per1,per2,CmpNo from mstcmp", cn)
        Else
            sql = "SELECT DISTINCT MstCmp.CmpNmE, MstCmp.Per1, MstCmp.Per2, MstCmp.CmpNo FROM URights INNER JOIN MstCmp ON URights.CmpID = MstCmp.CdCmp INNER JOIN MstAddUser ON URights.UserID = MstAddUser.CdUser WHERE MstAddUser.CdUser = @UserCode"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@UserCode", UserCode.ToString)
        End If
        cn.Open()

        dr = cmd.ExecuteReader
        DGV.Rows.Clear()
        While dr.Read
            DGV.Rows.Add()
            j = 0

            ' Blank, single-space or null names are shown as an empty cell rather than read.
            If (Convert.ToString(dr.GetValue(0)) = " " Or dr.IsDBNull(0) = True) = False Then
                DGV.Rows(I).Cells(j).Value = dr.GetString(0)
            Else
                DGV.Rows(I).Cells(j).Value = ""
            End If
            j += 1

            If (Convert.ToString(dr.GetValue(1)) = " " Or dr.IsDBNull(1) = True) = False Then
                Dim date1 As Date = dr.GetDateTime(1)
                fromDateText = Format(date1.Date, "dd/mm/yyyy")
                ' These shared period values are overwritten on every row, so after the loop they
                ' hold the last row's non-empty dates.
                AccPeriodFromDt = fromDateText
            Else
                fromDateText = ""
            End If

            If (Convert.ToString(dr.GetValue(2)) = " " Or dr.IsDBNull(2) = True) = False Then
                Dim date1 As Date = dr.GetDateTime(2)
                toDateText = Format(date1.Date, "dd/mm/yyyy")
                AccPeriodTodt = toDateText
            Else
                toDateText = ""
            End If

            ' The two dates are joined by exactly five spaces, which the selection handlers depend
            ' on when they split this cell.
            DGV.Rows(I).Cells(j).Value = fromDateText & "     " & toDateText
            j += 1

            If (Convert.ToString(dr.GetValue(3)) = " " Or dr.IsDBNull(3) = True) = False Then
                DGV.Rows(I).Cells(j).Value = dr.GetString(3)
            Else
                DGV.Rows(I).Cells(j).Value = ""
            End If
            I = I + 1
        End While
        cn.Close()
        DGV.Focus()
    End Sub

    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub 'New


    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub DGV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick
        Dim Row As String
        ' Row holds the numeric index as a string and is converted back when used as an index.
        Row = DGV.CurrentRow.Index
        If DGV.CurrentCell.Value = Nothing Then Exit Sub
        compannm = DGV.Rows(Row).Cells(0).Value
        accountye = DGV.Rows(Row).Cells(1).Value
        Dim YearSplitdate() As String
        ' Splitting on single spaces turns "a     b" into a, four empty strings and b, so index 0
        ' is the from date and index 5 is the to date.
        YearSplitdate = DGV.Rows(Row).Cells(1).Value.ToString.Split(" ")
        fromdate = CDate(YearSplitdate(0))
        todate = CDate(YearSplitdate(5))
        branchno = DGV.Rows(Row).Cells(2).Value
        branch = Val(branchno)
        ' The main window opens only when the company number is non-empty; the log line is still
        ' written either way.
        If branchno <> "" Then
            MDIParent1.Show()
            Me.Visible = False
        End If
        Get_cmpShortNm() 'for getting company short name from mstcmp
        Create_Log()
        Dim dateandtime As String
        Dim da As DateTime = DateTime.Now
        dateandtime = da.ToString
        Call ks002Lib.Appendtxt(fileloc, "" + cmpshortNm + ", Login, " + UserNm + " , " + dateandtime + "" & vbNewLine)
    End Sub

    Private Sub DGV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marking the key handled keeps the grid from moving to the next row before the
            ' current row is read.
            e.Handled = True
            Dim Row As String
            Row = DGV.CurrentRow.Index
            If DGV.CurrentCell.Value = Nothing Then Exit Sub
            compannm = DGV.Rows(Row).Cells(0).Value
            accountye = DGV.Rows(Row).Cells(1).Value
            Dim YearSplitdate() As String
            YearSplitdate = DGV.Rows(Row).Cells(1).Value.ToString.Split(" ")
            fromdate = CDate(YearSplitdate(0))
            todate = CDate(YearSplitdate(5))
            branchno = DGV.Rows(Row).Cells(2).Value
            branch = Val(branchno)
            If branchno <> "" Then
                MDIParent1.Show()
                Me.Visible = False
            End If
            Get_cmpShortNm() 'for getting company short name from mstcmp
            Create_Log()
            Dim dateandtime As String
            Dim da As DateTime = DateTime.Now
            dateandtime = da.ToString
            Call ks002Lib.Appendtxt(fileloc, "" + cmpshortNm + ", Login, " + UserNm + " , " + dateandtime + "" & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' The log line has the form short name, Login, user name, current date-time, appended to
    ''' fileloc.
    ''' </summary>
    Dim ks002Lib As New KS002.Class1 'loading class1 in KS002.dll for writing the log


    Private Sub CompanyDetails_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Closing here ends the whole application, whereas selecting a company only hides this
        ' form.
        Application.Exit()
    End Sub


End Class
End Namespace
