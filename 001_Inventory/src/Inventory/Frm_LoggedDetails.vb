' Shows which client hosts are connected to the SQL Server and who is logged in on them,
' refreshing the list on a timer. Load fills the grid once and starts Timer1. Each tick re-runs
' the same query through GetInfo. Double-clicking LblTimer stops or restarts those refreshes, and
' Timer_On tracks which state is active.
Imports System.Data.SqlClient
Namespace Inventory
Public Class Frm_LoggedDetails

    Dim str01 As String

    Dim URights As URR
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String

    Dim hfqry As String
    Dim cmd01 As New SqlCommand
    Dim da01 As New SqlDataAdapter
    Dim ds01 As New DataSet
    Dim Timer_On As Boolean


    Private Sub Frm_LoggedDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call ServerDate()
        Call GetInfo()
        Timer1.Start()
        LblTimer.Text = "Update On"
        Timer_On = True
    End Sub
    Private Sub GetInfo()

        ' DISTINCT collapses duplicates, since a host with several server connections matches its
        ' log row once per connection.
        str01 = "SELECT DISTINCT  rtrim(master.dbo.sysprocesses.hostname) as hostname, tempdb.dbo.TempLog1.UserNAme, tempdb.dbo.TempLog1.ExeVer, tempdb.dbo.TempLog1.LoginTm  " & _
                "FROM master.dbo.sysprocesses INNER JOIN  master.dbo.sysdatabases ON " & _
                "master.dbo.sysprocesses.dbid = master.dbo.sysdatabases.dbid INNER JOIN  tempdb.dbo.TempLog1 ON " & _
                "master.dbo.sysprocesses.hostname = tempdb.dbo.TempLog1.Hostname "

        ' Closing first keeps Open from failing if the shared connection cn was left open.
        cn.Close()
        cn.Open()
        cmd01 = New SqlCommand(str01, cn)
        da01 = New SqlDataAdapter(cmd01)
        ' Reset drops the previous table and schema, so Tables(0) holds only this query's rows
        ' rather than appended ones.
        ds01.Reset()
        da01.Fill(ds01)
        cn.Close()

        DGV.DataSource = ds01.Tables(0)
        ' These lookups use the names in the query's select list, including the UserNAme casing,
        ' so changing the query means changing them.
        DGV.Columns("hostname").HeaderText = "Host Name"
        DGV.Columns("hostname").Width = 150
        DGV.Columns("ExeVer").HeaderText = "Exe Version"
        DGV.Columns("LoginTm").HeaderText = "Login Time"
        DGV.Columns("LoginTm").Width = 200
        DGV.Columns("UserNAme").HeaderText = "User Name"
        DGV.Columns("UserNAme").Width = 150
    End Sub

    Sub New()

        InitializeComponent()
        frmset(Me)


    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The first tick comes after the designer interval; after that, refreshes run every 5
        ' seconds.
        Timer1.Interval = 5000
        Call GetInfo()
    End Sub
    Private Sub LblTimer_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblTimer.DoubleClick
        If Timer_On Then
            Timer1.Stop()
            LblTimer.Text = "Update Off"
            Timer_On = False
        Else
            Timer1.Start()
            LblTimer.Text = "Update On"
            Timer_On = True
        End If

    End Sub
End Class
End Namespace
