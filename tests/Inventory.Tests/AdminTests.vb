' Drives the administration screens end to end on a screen thread against the shared test
' database. Each test logs in through the real login form, opens a screen from its menu item,
' fills its controls and presses its buttons inside Answering, so every message box is answered
' and its text collected. Then it checks the rows the screen wrote with host.Scalar. AsClerk and
' the rights tests insert users and URights rows directly; AsClerk removes its own rows
' afterwards.
Imports Inventory

''' <summary>
''' The administration screens as the program joins them: users, passwords, rights (Get_Right on each menu
''' item), backup, logged details, month end and year end.
''' </summary>
<Collection("Inventory")>
Public Class AdminTests
    ReadOnly host As InventoryHost

    Public Sub New(host As InventoryHost)
        Me.host = host
    End Sub

    ''' <summary>The login form, CompanyDetails and MDIParent1 as Session.LogIn goes through them, for any user.</summary>
    Shared Function LogInAs(user As String, password As String) As MDIParent1
        ' ShowLogin gives the login form before it is submitted, so the user name and password go
        ' in through its text boxes just as a user types them.
        Dim lf As Frm_Login = ShowLogin()
        lf.txtuserid.Text = user
        lf.txtpassword.Text = password
        ' Answering returns the texts of the message boxes shown during the click; an empty list
        ' means the login raised none, so a rejected login fails here rather than later in
        ' OpenMain.
        Dim said = Answering(Sub() lf.btnlogin.PerformClick())
        Assert.Empty(said)
        Return OpenMain()
    End Function

    ''' <summary>
    ''' Adds clerk user <paramref name="cdUser"/> (password c1) who may open one menu and, when <paramref name="allowed"/>,
    ''' add, edit, delete and print there; runs <paramref name="body"/> on a screen thread logged in as the clerk; then removes the clerk.
    ''' </summary>
    Shared Sub AsClerk(host As InventoryHost, cdUser As Integer, menuId As Integer, allowed As Boolean, body As Action(Of MDIParent1))
        ' The password is stored as the EncryptText cipher under the same key the test later
        ' decrypts with, so the login form's check of "c1" matches; UserTy 'User' keeps the clerk
        ' from administrator rights.
        host.Exec("insert into MstAddUser (CdUser, UserNm, Pwd, UserTy, Desig, Host) values (@p0, @p1, @p2, 'User', 'Clerk', 1)", cdUser, "clerk" & cdUser, New KS002.Class1().EncryptText("c1", "ENCRYPTION_KEY_PLACEHOLDER"))
        ' One URights row for menuId: Fshow and UView are 1 so the menu opens, while UAdd,
        ' UModify, UDelete and Uprinting all take @p2, so allowed=False gives a clerk who may only
        ' view; POAppLim is 0.
        host.Exec("insert into URights (UserID, MenuID, YearID, BranchID, CmpID, Fshow, UAdd, UModify, UDelete, UView, Uprinting, POAppLim, moduletype) values (@p0, @p1, 1, '1', 1, 1, @p2, @p2, @p2, 1, @p2, 0, 1)", cdUser, menuId, If(allowed, 1, 0))
        Try
            Ui.Run(Sub() body(LogInAs("clerk" & cdUser, "c1")))
        Finally
            ' Runs even when body's assertions throw, deleting both the user row and its rights
            ' rows, so a failing test leaves no clerk behind for later tests in the collection.
            host.Exec("delete from MstAddUser where CdUser = @p0; delete from URights where UserID = @p0", cdUser)
        End Try
    End Sub

    <Fact>
    Public Sub Add_user_stores_users_with_the_password_cipher_and_the_user_changes_the_password()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = OpenScreen(Of Frm_AddUser)(main, main.AddNewUserToolStripMenuItem)
                   ' Each pass starts a new record with btnnew1; for the first user a mismatching
                   ' confirmation is saved first to show the mismatch message, then the matching
                   ' one is saved.
                   For Each u In {"clerk", "storeman"}
                       f.btnnew1.PerformClick()
                       f.txtusernm.Text = u
                       f.cmbusertype.Text = If(u = "clerk", "Admin", "User")
                       f.txtdesig.Text = "Staff"
                       f.txtpassword.Text = "pw1"
                       f.txtconfirm.Text = "pw2"
                       If u = "clerk" Then Assert.Contains("Password Mismatch !!!", Answering(Sub() f.btnsave1.PerformClick()))
                       f.txtconfirm.Text = "pw1"
                       Assert.Contains("Record Is Successfully Inserted !! ", Answering(Sub() f.btnsave1.PerformClick()))
                   Next
                   ' Decrypting the stored Pwd with the key gives back pw1, so the form stored the
                   ' password through the same cipher the login uses.
                   Assert.Equal("pw1", ks002Lib.DecryptText(CStr(host.Scalar("select Pwd from MstAddUser where UserNm='clerk'")), "ENCRYPTION_KEY_PLACEHOLDER"))
                   ' Two distinct CdUser values show each insert got its own user code.
                   Assert.Equal(2, CInt(host.Scalar("select count(distinct CdUser) from MstAddUser where UserNm in ('clerk','storeman')")))
                   ' Selecting a name loads that user and switches the form to edit mode, so the
                   ' next save updates the existing row instead of inserting another.
                   f.lboxregistration.SelectedItem = "clerk"
                   Assert.Equal("EDIT MODE", f.lblmode.Text)
                   f.txtmobile.Text = "9876"
                   Assert.Contains("Record Is Updated Successfully !!", Answering(Sub() f.btnsave1.PerformClick()))
                   Assert.Equal("9876", host.Scalar("select Mobile from MstAddUser where UserNm='clerk'"))
                   f.lboxregistration.SelectedItem = "storeman"
                   ' The delete confirmation is answered Yes by Answering's default buttons.
                   Assert.Contains("Record Is Deleted Successfully !! ", Answering(Sub() f.btndelete1.PerformClick()))
                   Assert.Equal(0, CInt(host.Scalar("select count(*) from MstAddUser where UserNm='storeman'")))
                   CloseScreen(f)
                   LogOff(main)

                   ' The new user logs in and changes the password.
                   main = LogInAs("clerk", "pw1")
                   Dim c = OpenScreen(Of Frm_ChangePassword)(main, main.ChangePasswordToolStripMenuItem)
                   c.txtoldpwd.Text = "wrong"
                   c.txtnewpwd.Text = "pw3"
                   c.txtconnewpwd.Text = "pw3"
                   Assert.Contains("Old Password Is Wrong, So Try Again !!", Answering(Sub() c.btnsave1.PerformClick()))
                   c.txtoldpwd.Text = "pw1"
                   Assert.Contains("Record Is Updated Successfully !!", Answering(Sub() c.btnsave1.PerformClick()))
                   Assert.Equal("pw3", ks002Lib.DecryptText(CStr(host.Scalar("select Pwd from MstAddUser where UserNm='clerk'")), "ENCRYPTION_KEY_PLACEHOLDER"))
                   CloseScreen(c)
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub Month_end_closes_a_month_of_a_module_and_ChkMonthEnd_sees_it()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = OpenScreen(Of Frm_MonthEnd)(main, main.MonthEndToolStripMenuItem)
                   f.cmbmodule.Text = "GRN"
                   f.dtpmonyear.Value = New Date(2026, 5, 10)
                   f.cmbstatus.Text = "MAYBE"
                   ' A status other than YES or NO is refused with a message and nothing is saved.
                   Assert.Contains("Please Select YES or No on Status", Answering(Sub() f.btnsave1.PerformClick()))
                   f.cmbstatus.Text = "YES"
                   Assert.Contains("Month Close Successfull", Answering(Sub() f.btnsave1.PerformClick()))
                   f.cmbmodule.Text = "Issue"
                   f.dtpmonyear.Value = New Date(2026, 6, 3)
                   Assert.Contains("Month Close Successfull", Answering(Sub() f.btnsave1.PerformClick()))
                   Assert.Equal(2, CInt(host.Scalar("select count(distinct EntryCode) from TrnMonEnd where Status='YES' and Modulenm in ('GRN', 'Issue') and year(MonYear)=2026")))
                   ' A day inside the closed month reads as closed and a day of the next month
                   ' does not, so the closure covers one calendar month of one module.
                   Assert.True(ChkMonthEnd("GRN", "20/05/2026"))
                   Assert.False(ChkMonthEnd("GRN", "20/06/2026"))
                   ' Opening the same month again with status NO opens it again.
                   f.cmbmodule.Text = "GRN"
                   ' A different day of the same month reaches the same closure, since it is kept
                   ' per month; saving NO reopens it.
                   f.dtpmonyear.Value = New Date(2026, 5, 1)
                   f.cmbstatus.Text = "NO"
                   Assert.Contains("Month UnClose Successfull", Answering(Sub() f.btnsave1.PerformClick()))
                   Assert.False(ChkMonthEnd("GRN", "20/05/2026"))
                   Assert.Equal(1, f.dgvmonyearstatus.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
                   CloseScreen(f)
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub Logged_details_lists_the_users_logged_in()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim l = OpenScreen(Of Frm_LoggedDetails)(main, main.LoggedDetailsToolStripMenuItem)
                   ' The grid's UserNAme column lists logged-in users; admin is there because
                   ' LogIn signed admin in.
                   Dim users = l.DGV.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("UserNAme").Value)).ToList()
                   Assert.Contains("admin", users)
                   CloseScreen(l)
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub User_rights_are_stored_per_menu_item_and_Get_Right_opens_only_the_granted_items()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim a = OpenScreen(Of Frm_AddUser)(main, main.AddNewUserToolStripMenuItem)
                   a.btnnew1.PerformClick()
                   a.txtusernm.Text = "viewer"
                   a.cmbusertype.Text = "User"
                   a.txtpassword.Text = "v1"
                   a.txtconfirm.Text = "v1"
                   Assert.Contains("Record Is Successfully Inserted !! ", Answering(Sub() a.btnsave1.PerformClick()))
                   CloseScreen(a)
                   Dim code As Integer = CInt(host.Scalar("select CdUser from MstAddUser where UserNm='viewer'"))

                   Dim f = OpenScreen(Of Frm_UserRights)(main, main.UserToolStripMenuItem1)
                   ' Items begin with the user name and may carry more text, so StartsWith picks
                   ' the user's entry.
                   f.cmbusername.SelectedItem = f.cmbusername.Items.Cast(Of String)().First(Function(i) i.StartsWith("viewer"))
                   ' Column 8 of each grid row holds a menu item's Tag, the MenuID that URights
                   ' stores; row 0 is skipped by the range starting at 1.
                   Dim row As Integer = Enumerable.Range(1, f.MSF.Rows - 1).First(Function(r) f.MSF.TextMatrix(r, 8) = CStr(main.GroupToolStripMenuItem1.Tag))
                   Dim grid As Control = f.MSF.Controls.OfType(Of DataGridView)().First()
                   ' With Row and Col set first, OnClick is raised on the DataGridView inside MSF
                   ' as a user click on that cell would; columns 2 and 3 turn on the menu's Fshow
                   ' and UAdd, as the stored "True|True|False" shows, and UModify stays off.
                   For Each col In {2, 3}
                       f.MSF.Row = row
                       f.MSF.Col = col
                       Raise(grid, "OnClick", EventArgs.Empty)
                   Next
                   Assert.Equal("YES", f.MSF.TextMatrix(row, 2))
                   Assert.Contains("Data Saved Sucessful !!", Answering(Sub() f.btnsave1.PerformClick()))
                   CloseScreen(f)
                   ' Only the menu that was changed gets a row, so the user has exactly one
                   ' URights row.
                   Assert.Equal(1, CInt(host.Scalar("select count(*) from URights where UserID=@p0", code)))
                   Assert.Equal("True|True|False", host.Scalar("select case when Fshow=1 then 'True' else 'False' end + '|' + case when UAdd=1 then 'True' else 'False' end + '|' + case when UModify=1 then 'True' else 'False' end from URights where UserID=@p0 and MenuID=@p1", code, CInt(main.GroupToolStripMenuItem1.Tag)))
                   LogOff(main)

                   ' The user logs in: the menu handlers ask Get_Right, so Group opens (view and add, no edit) and Sub Group does not.
                   main = LogInAs("viewer", "v1")
                   Assert.False(ADminlog, "a user of type User has no administrator rights")
                   Dim g = OpenScreen(Of Frm101_Groupmaster)(main, main.GroupToolStripMenuItem1)
                   Assert.Equal("AF", g.LblRight.Text)
                   CloseScreen(g)
                   ' Sub Group has no URights row for this user, so its handler opens no visible
                   ' Frm102_Subgroup; any message it shows is answered by Answering.
                   Answering(Sub() main.SubGroupToolStripMenuItem1.PerformClick())
                   Assert.Empty(main.MdiChildren.OfType(Of Frm102_Subgroup)().Where(Function(s) s.Visible))
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub Year_end_makes_the_new_year_database_with_the_open_documents()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = OpenScreen(Of Frm_YearEndingProcess)(main, main.YearEnToolStripMenuItem)
                   f.txtNewDB.Text = "Inventory-2027"
                   ' A name with a hyphen is refused before any database is made; the
                   ' letters-and-digits name that follows passes.
                   Assert.Contains("Invalid Database Name", Answering(Sub() f.btnProcess.PerformClick()))
                   f.txtNewDB.Text = "Inventory2027"
                   ' A closed month in the current year lets the checks below show the new
                   ' database starts with no month ends while the current one keeps its row.
                   host.Exec("insert into TrnMonEnd (EntryCode, Modulenm, MonYear, Status) values (901, 'MIN', '2026-06-01', 'YES')")
                   Assert.Contains("Year End Process Done", Answering(Sub() f.btnProcess.PerformClick()))
                   ' The new year's database is a copy whose company year moved on by one and whose month ends start empty.
                   Assert.Equal(1, CInt(host.Scalar("select count(*) from master.dbo.sysdatabases where name='Inventory2027'")))
                   Assert.Equal(CInt(host.Scalar("select year(Per1) from MstCmp where CdCmp=1")) + 1, CInt(host.Scalar("select year(Per1) from Inventory2027.dbo.MstCmp where CdCmp=1")))
                   Assert.Equal(0, CInt(host.Scalar("select count(*) from Inventory2027.dbo.TrnMonEnd")))
                   Assert.Equal(1, CInt(host.Scalar("select count(*) from TrnMonEnd where EntryCode=901")))
                   CloseScreen(f)
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub User_rights_of_a_user_without_rights_do_not_take_the_limit_of_the_user_shown_before()
        ' 'limited' gets a POAppLim of 5000 on menu 101 and 'fresh' gets no rights rows at all;
        ' both have empty passwords and are never logged in.
        host.Exec("insert into MstAddUser (CdUser, UserNm, Pwd, UserTy, Host) values (19501, 'limited', '', 'User', 1), (19502, 'fresh', '', 'User', 1)")
        host.Exec("insert into URights (UserID, MenuID, YearID, BranchID, CmpID, Fshow, UAdd, UModify, UDelete, UView, Uprinting, POAppLim, moduletype) values (19501, 101, 1, '1', 1, 1, 1, 0, 0, 1, 0, 5000, 1)")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = OpenScreen(Of Frm_UserRights)(main, main.UserToolStripMenuItem1)
                   f.cmbusername.SelectedItem = f.cmbusername.Items.Cast(Of String)().First(Function(i) i.StartsWith("limited"))
                   ' Selecting a user fills the credit limit box from that user's POAppLim.
                   Assert.Equal("5000", f.txtappcreditlimit.Text)
                   f.cmbusername.SelectedItem = f.cmbusername.Items.Cast(Of String)().First(Function(i) i.StartsWith("fresh"))
                   Dim row As Integer = Enumerable.Range(1, f.MSF.Rows - 1).First(Function(r) f.MSF.TextMatrix(r, 8) = CStr(main.GroupToolStripMenuItem1.Tag))
                   Dim grid As Control = f.MSF.Controls.OfType(Of DataGridView)().First()
                   f.MSF.Row = row
                   f.MSF.Col = 2
                   Raise(grid, "OnClick", EventArgs.Empty)
                   Assert.Contains("Data Saved Sucessful !!", Answering(Sub() f.btnsave1.PerformClick()))
                   CloseScreen(f)
                   Assert.Equal(1, CInt(host.Scalar("select count(*) from URights where UserID=19502")))
                   ' After switching to 'fresh' and saving, its POAppLim is NULL, so the 5000
                   ' still shown from 'limited' was not written into the new user's row.
                   Assert.True(IsDBNull(host.Scalar("select POAppLim from URights where UserID=19502")))
                   LogOff(main)
               End Sub)
    End Sub
End Class
