' Tests of the program's start, run through Ui.Run with Session's helpers: the shipped admin logs
' in and off, a second start finds the work folder, and a wrong password is refused. Log-in state
' is checked in SMS001's LogFile through the host's Scalar queries.
Imports Inventory

<Collection("Inventory")>
Public Class StartTests
    ReadOnly host As InventoryHost

    Public Sub New(host As InventoryHost)
        Me.host = host
    End Sub

    <Fact>
    Public Sub Shipped_admin_logs_in_picks_the_company_and_gets_the_main_window_with_its_menu()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Assert.Contains("Demo Company", main.Text)
                   Assert.Contains("admin", main.Text)
                   Dim menus = main.MenuStrip.Items.Cast(Of ToolStripItem)().Where(Function(i) i.Visible).Select(Function(i) i.Text).ToList()
                   ' At least four top-level menus must be visible; on failure the message lists
                   ' the visible ones.
                   Assert.True(menus.Count > 3, String.Join(",", menus))
                   Assert.True(main.LogOffToolStripMenuItem.Visible)
                   ' iGuid is read while logged in, so both LogFile queries look at this session's
                   ' row.
                   Dim guid As String = iGuid
                   Assert.Equal(1, CInt(host.Scalar("select count(*) from SMS001.dbo.LogFile where guid=@p0 and LogOutTime is null", guid)))
                   LogOff(main)
                   ' Log off closes the main window, shows the login form again and closes the session in SMS001's log.
                   Assert.False(main.Visible)
                   ' After log off, that same row must carry a LogOutTime.
                   Assert.Equal(1, CInt(host.Scalar("select count(*) from SMS001.dbo.LogFile where guid=@p0 and LogOutTime is not null", guid)))
               End Sub)
    End Sub

    <Fact>
    Public Sub A_second_start_finds_the_work_folder_the_first_made()
        Ui.Run(Sub()
                   ' Each start checks for c:\temp1\ through CreateObject("Scripting.FileSystemObject") and makes C:\Temp1 with MkDir when it finds none.
                   LogOff(LogIn())
                   ' The first start must leave the folder, so the second start takes the branch
                   ' that finds it.
                   Assert.True(DirExists("c:\temp1\"))
                   LogOff(LogIn())
               End Sub)
    End Sub

    <Fact>
    Public Sub Wrong_password_is_refused_with_the_programs_message()
        Ui.Run(Sub()
                   Dim login As Frm_Login = ShowLogin()
                   login.txtuserid.Text = "admin"
                   login.txtpassword.Text = "wrong"
                   ' Messages returns every message the click showed, so an extra or missing
                   ' message fails the test.
                   Dim said = Messages(Sub() login.btnlogin.PerformClick())
                   Assert.Equal({"Invalid User Name Or Password !!"}, said)
                   Assert.True(login.Visible)
                   Assert.Equal("", login.txtpassword.Text)
                   Assert.False(Global.My.MyProject.Forms.CompanyDetails.Visible)
                   ' No main window opened, so disposing the login form ends this test instead of
                   ' LogOff.
                   login.Dispose()
               End Sub)
    End Sub
End Class
