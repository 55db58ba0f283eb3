Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the session window after the company is chosen: the chosen account period becomes the
    ''' period the entry screens check dates against, the title shows company, year and user (Timer1
    ''' adds the minutes since login), the online-user limit is checked, and Timer2 starts keeping this
    ''' session's row in master's OnlineUser, which that check counts.
    ''' </summary>
    Private Sub MDIParent1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        stdate = fromdate
        enddate = todate
        ServerDate()
        IniTime = CDate(ServerDateTime)
        LogInTime = IniTime
        MdiTit = AppName & " - " & compannm & " [" & accountye & "] - " & UserNm
        Me.Text = MdiTit
        mdiscreensetting()
        OnlineUser()
        Timer2.Enabled = True
    End Sub

    ''' <summary>The timers stop before the session is closed, so no tick runs against a closed session.</summary>
    Private Sub MDIParent1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Enabled = False
        Timer2.Enabled = False
    End Sub
End Class
End Namespace
