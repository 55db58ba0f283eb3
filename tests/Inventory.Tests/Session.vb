Imports Inventory

''' <summary>The program's start on the test's thread: its login form, CompanyDetails and MDIParent1.</summary>
Friend Module Session

    ''' <summary>Shows the program's login form (its Load reads server.INI from the working directory).</summary>
    Function ShowLogin() As Frm_Login
        lastpath = ""
        Dim login As Frm_Login = Global.My.MyProject.Forms.Frm_Login
        login.Show()
        WaitFor(Function() login.Visible)
        Return login
    End Function

    ''' <summary>Logs in as the shipped administrator, picks the first company and returns the main window.</summary>
    Function LogIn() As MDIParent1
        Dim lf As Frm_Login = ShowLogin()
        lf.txtuserid.Text = "admin"
        lf.txtpassword.Text = "admin"
        lf.btnlogin.PerformClick()
        Return OpenMain()
    End Function

    ''' <summary>After a login: picks the first company in CompanyDetails and returns the main window once its timers have first ticked.</summary>
    Function OpenMain() As MDIParent1
        Dim company As CompanyDetails = Global.My.MyProject.Forms.CompanyDetails
        Assert.True(WaitFor(Function() company.Visible AndAlso company.DGV.Rows.Count > 0), "CompanyDetails did not list a company")
        company.DGV.CurrentCell = company.DGV.Rows(0).Cells(0)
        Raise(company.DGV, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Dim main As MDIParent1 = Global.My.MyProject.Forms.MDIParent1
        Assert.True(WaitFor(Function() main.Visible), "MDIParent1 did not open")
        ' The main window's timers first tick a tenth of a second (Timer2) and a second (Timer1) after it opens,
        ' and each closes the shared connection. Waiting for both keeps those ticks off the readers that the
        ' test's screens hold open over their questions; Timer1 ticks again a minute later, Timer2 in ten seconds.
        Assert.True(WaitFor(Function() main.Timer1.Interval = 60000 AndAlso main.Timer2.Interval = 10000), "the main window's timers did not tick")
        Return main
    End Function

    ''' <summary>Log Off (back to the login form), then the session's forms go without running their closing code, which ends the program.</summary>
    Sub LogOff(main As MDIParent1)
        main.LogOffToolStripMenuItem.PerformClick()
        Application.DoEvents()
        Global.My.MyProject.Forms.Frm_Login.Hide()
        Global.My.MyProject.Forms.CompanyDetails.Dispose()
        Global.My.MyProject.Forms.Frm_Login.Dispose()
    End Sub
    ''' <summary>Clicks a menu item of the main window and returns the screen it opened; a screen whose Load fails fails the test.</summary>
    Function Open(Of T As Form)(main As MDIParent1, item As ToolStripMenuItem) As T
        Dim errors As New List(Of Exception)
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(s, e) errors.Add(e.Exception)
        AddHandler Application.ThreadException, onError
        Try
            Messages(Sub() item.PerformClick())
        Finally
            RemoveHandler Application.ThreadException, onError
        End Try
        If errors.Count > 0 Then Throw New Exception(GetType(T).Name & " did not load", errors(0))
        Return main.MdiChildren.OfType(Of T)().Single()
    End Function
End Module
