' Builds the session for the rest of the program in a fixed order. Load sets up the database name
' and connections before any login. A login reads the first user row with that name, decrypts its
' stored password with ks002Lib and compares it with the typed text. Only then are the globals set
' and the session rows written. Either failure path shows the error and leaves the user on this
' form.
Imports System.Data.SqlClient
Namespace Inventory
''' <summary>
''' The start form. Load reads server.INI (takedata) and builds the connections; Login checks the
''' user name and password against MstAddUser, sets the session globals (user, host, cn1), enters
''' the session in tempdb's TempLog1 (which Logged Details lists and log off removes) and in
''' SMS001's LogFile (whose LogOutTime MDIParent1 sets on closing) and opens CompanyDetails.
''' The form stays the application's main form: it is hidden while the program runs, and Log Off
''' in MDIParent1 shows it again.
''' </summary>
Public Class Frm_Login
    ''' <summary>
    ''' Shared by both queries in this form, which close and reopen cn before each use.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader

    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    Private Sub Frm_Login_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' btnlogin_Click decrypts stored passwords with this object, so it must exist before any
        ' login.
        ks002Lib = New KS002.Class1
        takedata()
        ' The same name goes into three globals before CnMast and condb run, so code reading any
        ' of them sees one value.
        DbName = INIRead(lastpath, "Database", "Database_nm", "")
        DatabaseName = DbName
        G_DbNm = DbName
        CnMast()
        condb()
    End Sub

    Private Sub Frm_Login_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        txtuserid.Focus()
    End Sub

    Private Sub txtuserid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtuserid.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Enter (code 13) is swallowed and moves focus on instead of reaching the text box.
            e.Handled = True
            txtpassword.Focus()
        End If
    End Sub

    Private Sub txtpassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpassword.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btnlogin.PerformClick()
        End If
    End Sub

    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit.Click
        Me.Close()
    End Sub

    Private Sub btnlogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlogin.Click
        If txtuserid.Text.Trim = "" Then
            MsgBox("Enter The User Name !!", MsgBoxStyle.OkOnly, MsgTitle)
            txtuserid.Focus()
            Exit Sub
        End If
        ' Stays -1 unless the decrypted password equals the typed text exactly, untrimmed, so -1
        ' also marks failure.
        Dim code As Integer = -1
        Dim name As String = ""
        Try
            cmd = New SqlCommand("select CdUser,UserNm,Pwd,UserTy from MstAddUser where UserNm=@UserNm", cn)
            cmd.Parameters.AddWithValue("@UserNm", txtuserid.Text.Trim)
            ' Closing first lets Open succeed even if an earlier call left the shared connection
            ' open.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                If ks002Lib.DecryptText(Convert.ToString(dr.GetValue(2)), "ENCRYPTION_KEY_PLACEHOLDER") = txtpassword.Text Then
                    code = Convert.ToInt32(dr.GetValue(0))
                    name = dr.GetString(1)
                    ' True only when UserTy is exactly "Admin".
                    ADminlog = (Convert.ToString(dr.GetValue(3)) = "Admin")
                End If
            End If
            cn.Close()
        Catch ex As Exception
            cn.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical, MsgTitle)
            Exit Sub
        End Try
        If code < 0 Then
            ' Unknown user and wrong password give the same message.
            MsgBox("Invalid User Name Or Password !!", MsgBoxStyle.OkOnly, MsgTitle)
            txtpassword.Text = ""
            txtpassword.Focus()
            Exit Sub
        End If

        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = True
        ' Refresh paints the waiting panel before the database work below blocks the form.
        Panel3.Refresh()

        UserCode = code
        UserNm = name
        loginuser = name
        USerID = code
        username = name
        ' Identifies this session's LogFile row.
        iGuid = Guid.NewGuid().ToString
        Try
            ' State 0 means closed. The connection is closed before its string is replaced and it
            ' is reopened.
            If cn1.State <> 0 Then cn1.Close()
            cn1.ConnectionString = "Provider=SQLOLEDB; Data Source=" & pcname & "; Initial Catalog=" & DbName & "; User ID=" & Sql_USERID & "; Password=" & Sql_Password
            cn1.Open()
            host()
            ' One batch creates TempLog1 when it is missing, then writes both session rows.
            ' host_name() records the client machine name as the server sees it.
            cmd = New SqlCommand("IF OBJECT_ID('tempdb.dbo.TempLog1') IS NULL CREATE TABLE tempdb.dbo.TempLog1 (UserName varchar(50), HostName varchar(128), ExeVer varchar(20), LoginTm datetime)" & vbCrLf & _
                "INSERT INTO tempdb.dbo.TempLog1 (UserName, HostName, ExeVer, LoginTm) VALUES (@UserName, host_name(), @ExeVer, getdate())" & vbCrLf & _
                "INSERT INTO SMS001.dbo.LogFile (guid, UserNm, HostNm, dbName, logintime) VALUES (@guid, @UserName, host_name(), @dbName, getdate())", cn)
            cmd.Parameters.AddWithValue("@UserName", UserNm)
            cmd.Parameters.AddWithValue("@ExeVer", exeno.ToString)
            cmd.Parameters.AddWithValue("@guid", iGuid)
            cmd.Parameters.AddWithValue("@dbName", DbName)
            cn.Close()
            cn.Open()
            cmd.ExecuteNonQuery()
            cn.Close()
        Catch ex As Exception
            cn.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical, MsgTitle)
            ' Restores the login panels, so the user can try again.
            Panel3.Visible = False
            Panel1.Visible = True
            Panel2.Visible = True
            txtuserid.Focus()
            Exit Sub
        End Try
        ' Cleared so the field is empty when log off shows this form again.
        txtpassword.Text = ""

        ' Hiding instead of closing keeps the main form, and with it the application, running.
        Me.Hide()
        CompanyDetails.Show()
    End Sub
End Class
End Namespace
