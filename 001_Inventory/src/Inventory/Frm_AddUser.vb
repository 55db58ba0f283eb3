' Maintains user accounts in MstAddUser through a single form, with a filterable list of user
' names on one side and the record's fields on the other. Load assigns the next user code, fills
' the list and reads the permission flags for the current user; picking a name loads that record
' into the fields and switches the label to edit mode. Save either updates or inserts depending on
' lblmode, and delete removes the row by name along with its URights rows. The fields dr, cmd and
' cn are shared by every query, and each query closes cn before the next one opens it. The last
' city and state typed are kept in an INI file and offered again for the next entry.
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Public Class Frm_AddUser
    Dim dr As SqlClient.SqlDataReader
    Dim cmd As SqlClient.SqlCommand
    Dim da As SqlClient.SqlDataAdapter
    Dim ds As DataSet
    ''' <summary>
    ''' Set to 1 by the list's selection handler so that the TextChanged it causes on txtusernm
    ''' skips one list refresh; TextChanged resets it to 0.
    ''' </summary>
    Dim f1 As Integer = 0
    ''' <summary>
    ''' Scratch holder for values read from the INI file.
    ''' </summary>
    Private sValue As String = Nothing
    ''' <summary>
    ''' INI file that remembers the last city and state entered, under the section
    ''' CityState_Registration.
    ''' </summary>
    Private sPath As String = "C:\Windows\X.ini"
    ''' <summary>
    ''' Permission flags filled by Get_Right in Load; the save, new and delete logic reads them
    ''' later, so Load must run before any button is used.
    ''' </summary>
    Private URights As URR

    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    ''' <summary>
    ''' Startup order matters: condb runs before codegenerate and filllbox, which both query through
    ''' cn. The list is cleared first because filllbox only appends.
    ''' </summary>
    Private Sub Registrationmaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ServerDate()
        CenterForm(Me)
        lboxregistration.Items.Clear()
        Me.BackColor = bkgcolor
        lboxregistration.BackColor = lbox
        cmbusertype.SelectedItem = "User"
        txtusernm.Focus()
        condb()
        codegenerate()
        filllbox()

        ' Setting txtcity and txtstate here raises their TextChanged handlers, which write the
        ' same values back to the INI file.
        sValue = INIRead(sPath, "CityState_Registration", "City", "Surat")
        If sValue = "Surat" Then
            txtcity.Text = "Surat"
        Else
            txtcity.Text = sValue
        End If
        sValue = INIRead(sPath, "CityState_Registration", "State", "Gujarat")
        If sValue = "Gujarat" Then
            txtstate.Text = "Gujarat"
        Else
            txtstate.Text = sValue
        End If

        txtusernm.Focus()

        Get_Right(UserCode, MDIParent1.AddNewUserToolStripMenuItem.Tag, branch, 1, URights)
        ' Builds a short string of right letters in the fixed order A, E, D, F, V, P; for example,
        ' Add=1, Edit=1 and Printing=1 with the rest 0 gives "AEP".
        Dim x As String = ""
        If URights.Add = 1 Then
            x = x & "A"
        End If
        If URights.Edit = 1 Then
            x = x & "E"
        End If
        If URights.Del = 1 Then
            x = x & "D"
        End If
        If URights.Fshow = 1 Then
            x = x & "F"
        End If
        If URights.VEIW = 1 Then
            x = x & "V"
        End If
        If URights.Printing = 1 Then
            x = x & "P"
        End If
        LblRight.Text = x
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        ' Save stays enabled if either Add or Edit is granted; btnsave1_Click checks the exact
        ' right again against the current mode.
        If URights.Edit = 0 And URights.Add = 0 Then btnsave1.Enabled = False Else btnsave1.Enabled = True

        ' The employee picker offers active employees (Status 'Y') whose department is a MstGen
        ' entry named 'DEPARTMENT', sorted by name. savedata later maps the chosen name back to an
        ' id.
        GridtxtEmployee.DbQuery = "SELECT dbo.MstEmp.empnm FROM dbo.MstGen " & _
                                             "INNER JOIN dbo.MstEmp ON " & _
                                             "dbo.MstGen.MstID = dbo.MstEmp.depid WHERE MstEmp.Status='Y' and dbo.MstGen.MstName = 'DEPARTMENT' order by dbo.MstEmp.empnm"
        GridtxtEmployee.TabNm = "MstEmp"
        GridtxtEmployee.fieldnm = "empnm"
        GridtxtEmployee.CheckValue = True
    End Sub
    ''' <summary>
    ''' Proposes the next user code for this branch. Codes are grouped in blocks of 10000 per
    ''' branch, so branch 3 owns 30000 to 39999, and the first code in a block ends in 0001.
    ''' </summary>
    Sub codegenerate()
        Try
            'declare the objects
            '================================================================================
            Dim cmdautoid As New SqlClient.SqlCommand("select top 1 CdUser from MstAddUser where CdUser/10000=@branch order by CdUser desc ", cn)
            cmdautoid.Parameters.AddWithValue("@branch", Convert.ToString(branch))
            cn.Close()
            cn.Open()
            'declare the variable
            '================================================================================
            Dim str1 As String
            str1 = Convert.ToString(cmdautoid.ExecuteScalar)
            ' ExecuteScalar gives Nothing when there are no rows, and Convert.ToString turns that
            ' into "". For branch 3 the first code is then "3" & "0001" = "30001"; for branch 12
            ' it is "120001", and 120001/10000 = 12 still matches.
            If str1 = "" Then
                txtuserid.Text = Convert.ToString(branch) & "0001"
            Else
                ' If the highest existing code is 30007, the next proposed code is 30008.
                txtuserid.Text = Convert.ToString(Convert.ToInt32(str1) + 1)
            End If
            cn.Close()
        Catch ex As Exception
            txtuserid.Text = ""
            MsgBox(ex.Message, , MsgTitle)
        End Try
        cn.Close()
    End Sub

    ''' <summary>
    ''' Appends every user name in alphabetical order without clearing first; callers clear
    ''' lboxregistration beforehand to avoid duplicates.
    ''' </summary>
    Sub filllbox()
        condb()
        cmd = New SqlClient.SqlCommand("select UserNm from MstAddUser order by UserNm", cn)
        cn.Open()
        dr = cmd.ExecuteReader
        Do While dr.Read
            lboxregistration.Items.Add(dr.GetString(0))
        Loop
        cn.Close()
    End Sub

    ''' <summary>
    ''' Blanks every field so the form is ready for a new entry. Emptying txtcity and txtstate also
    ''' makes their TextChanged handlers store the defaults Surat and Gujarat in the INI file.
    ''' </summary>
    Sub cleartextbox()
        txtadd1.Text = ""
        txtadd2.Text = ""
        txtcity.Text = ""
        txtconfirm.Text = ""
        txtdesig.Text = ""
        ' The birth date is reset to the value of ServerDateTime rather than left blank.
        dtpbirthdate.Text = VB6.Format(ServerDateTime, "dd/MM/yyyy")
        txtemailid.Text = ""
        txtmobile.Text = ""
        txtpassword.Text = ""
        txtphoneno.Text = ""
        txtstate.Text = ""
        txtuserid.Text = ""
        txtusernm.Text = ""
        cmbusertype.Text = ""
        GridtxtEmployee.TextBox1.Text = ""
    End Sub

    Private Sub btnnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btndelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtusernm_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtusernm.GotFocus
        txtusernm.BackColor = go_txt
    End Sub

    ''' <summary>
    ''' These fields share one handler that passes each key code to key13.
    ''' </summary>
    Private Sub txtusernm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtusernm.KeyPress, txtpassword.KeyPress, txtconfirm.KeyPress, cmbusertype.KeyPress, dtpbirthdate.KeyPress, txtuserid.KeyPress
        key13(Asc(e.KeyChar))
    End Sub

    ''' <summary>
    ''' Enter in the designation box moves focus to the employee picker, which in turn moves on to
    ''' the birth date.
    ''' </summary>
    Private Sub txtdesig_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdesig.KeyPress
        If Asc(e.KeyChar) = 13 Then
            GridtxtEmployee.TextBox1.Focus()
        End If
    End Sub

    Private Sub txtusernm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtusernm.LostFocus
        txtusernm.BackColor = lo_txt
    End Sub

    ''' <summary>
    ''' Refilters the list to names beginning with the typed text, such as "Ra" matching "Raj" and
    ''' "Ravi". When f1 is 1 the text came from a list selection, so the refresh is skipped and the
    ''' selection is kept.
    ''' </summary>
    Private Sub txtusernm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtusernm.TextChanged
        If f1 = 1 Then
            f1 = 0
            Exit Sub
        Else
            cn.Close()
            lboxregistration.Items.Clear()
            ' The typed text is bound as a parameter and then joined with '%' in SQL, making this
            ' a prefix match.
            cmd = New SqlClient.SqlCommand("select UserNm from MstAddUser where UserNm LIKE @UserNm + '%' order by UserNm", cn)
            cmd.Parameters.AddWithValue("@UserNm", Me.txtusernm.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            Do While dr.Read
                lboxregistration.Items.Add(dr.GetString(0))
            Loop
            cn.Close()
        End If
    End Sub

    Private Sub lboxregistration_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lboxregistration.GotFocus
        lboxregistration.BackColor = go_txt
    End Sub

    Private Sub lboxregistration_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lboxregistration.LostFocus
        lboxregistration.BackColor = lo_txt
    End Sub

    ''' <summary>
    ''' Loads the selected user's row into the fields using column positions 1 to 13, so these
    ''' indexes depend on the column order of MstAddUser. It then resolves EmpId to an employee name
    ''' and sets the mode label.
    ''' </summary>
    Private Sub lboxregistration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lboxregistration.SelectedIndexChanged
        Dim empid As String
        ' Raise f1 before txtusernm.Text is assigned below, so the TextChanged handler does not
        ' rebuild the list and lose the selection.
        f1 = 1
        condb()
        cmd = New SqlClient.SqlCommand("select * from MstAddUser where UserNm=@UserNm", cn)
        cmd.Parameters.AddWithValue("@UserNm", Convert.ToString(lboxregistration.SelectedItem))
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' Convert.ToString turns DBNull into "", so the non-short-circuit And does not throw.
            ' A value of a single space is shown as an empty field.
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                txtuserid.Text = dr.GetInt32(1)
            Else
                txtuserid.Text = ""
            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                txtusernm.Text = dr.GetString(2)
            Else
                txtusernm.Text = ""
            End If
            ' The stored password is decrypted into both the password and the confirm box, so
            ' saving without changes passes the match check in savedata.
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                txtpassword.Text = ks002Lib.DecryptText(dr.GetString(3), "ENCRYPTION_KEY_PLACEHOLDER")
            Else
                txtpassword.Text = ""
            End If
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                txtconfirm.Text = ks002Lib.DecryptText(dr.GetString(3), "ENCRYPTION_KEY_PLACEHOLDER")
            Else
                txtconfirm.Text = ""
            End If
            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                cmbusertype.Text = dr.GetString(4)
            Else
                cmbusertype.Text = ""
            End If
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then
                txtdesig.Text = dr.GetString(5)
            Else
                txtdesig.Text = ""
            End If
            If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then
                dtpbirthdate.Text = dr.GetDateTime(6)
            Else
                dtpbirthdate.Text = ""
            End If
            If Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) Then
                txtmobile.Text = dr.GetString(7)
            Else
                txtmobile.Text = ""
            End If
            If Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) Then
                txtphoneno.Text = dr.GetString(8)
            Else
                txtphoneno.Text = ""
            End If
            If Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) Then
                txtadd1.Text = dr.GetString(9)
            Else
                txtadd1.Text = ""
            End If
            If Convert.ToString(dr.GetValue(10)) <> " " And Not dr.IsDBNull(10) Then
                txtadd2.Text = dr.GetString(10)
            Else
                txtadd2.Text = ""
            End If
            If Convert.ToString(dr.GetValue(11)) <> " " And Not dr.IsDBNull(11) Then
                txtcity.Text = dr.GetString(11)
            Else
                txtcity.Text = ""
            End If
            If Convert.ToString(dr.GetValue(12)) <> " " And Not dr.IsDBNull(12) Then
                txtstate.Text = dr.GetString(12)
            Else
                txtstate.Text = ""
            End If
            If Convert.ToString(dr.GetValue(13)) <> " " And Not dr.IsDBNull(13) Then
                txtemailid.Text = dr.GetString(13)
            Else
                txtemailid.Text = ""
            End If
            ' An EmpId that is NULL, empty or "0" means no employee is linked, and the picker is
            ' blanked.
            empid = ""
            If Not IsDBNull(dr("EmpId")) Then
                If dr("EmpId").ToString() <> "" And dr("EmpId").ToString() <> "0" Then
                    empid = dr("EmpId")
                    ' The reader is closed before the second command runs because the connection
                    ' is reused for the next reader.
                    dr.Close()
                    cmd = New SqlClient.SqlCommand("select empnm from mstemp where empID=@empID", cn)
                    cmd.Parameters.AddWithValue("@empID", empid)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                            GridtxtEmployee.TextBox1.Text = dr("EmpNm").ToString()
                        Else
                            GridtxtEmployee.TextBox1.Text = ""
                        End If
                    End If
                    dr.Close()
                    cn.Close()
                Else
                    GridtxtEmployee.TextBox1.Text = ""
                End If
            Else
                GridtxtEmployee.TextBox1.Text = ""
            End If
        End If
        ' This runs on every path, including after the inner block has already closed the reader.
        dr.Close()
        cn.Close()
        ' With no item selected the comparison with "" is true, so the form reports insert mode;
        ' any selected name means edit mode.
        If lboxregistration.SelectedItem = "" Then
            lblmode.Text = "INSERT MODE"
        Else
            lblmode.Text = "EDIT MODE"
        End If

    End Sub

    Private Sub txtpassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpassword.GotFocus
        txtpassword.BackColor = go_txt
    End Sub

    Private Sub txtpassword_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpassword.LostFocus
        txtpassword.BackColor = lo_txt
    End Sub

    Private Sub txtconfirm_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtconfirm.GotFocus
        txtconfirm.BackColor = go_txt
    End Sub

    Private Sub txtconfirm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtconfirm.LostFocus
        txtconfirm.BackColor = lo_txt
    End Sub

    Private Sub cmbusertype_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbusertype.GotFocus
        cmbusertype.BackColor = go_txt
    End Sub

    Private Sub cmbusertype_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbusertype.LostFocus
        cmbusertype.BackColor = lo_txt
    End Sub

    Private Sub txtdesig_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdesig.GotFocus
        txtdesig.BackColor = go_txt
    End Sub

    Private Sub txtdesig_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdesig.LostFocus
        txtdesig.BackColor = lo_txt
    End Sub

    Private Sub txtmobile_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmobile.GotFocus
        txtmobile.BackColor = go_txt
    End Sub

    Private Sub txtmobile_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmobile.LostFocus
        txtmobile.BackColor = lo_txt
    End Sub

    Private Sub txtphoneno_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtphoneno.GotFocus
        txtphoneno.BackColor = go_txt
    End Sub

    Private Sub txtphoneno_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtphoneno.LostFocus
        txtphoneno.BackColor = lo_txt
    End Sub

    Private Sub txtemailid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtemailid.KeyPress
        If Asc(e.KeyChar) = 13 Then
            btnsave1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' onlynum rewrites the typed character's code before it is handed to key13.
    ''' </summary>
    Private Sub txtmobile_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmobile.KeyPress, txtphoneno.KeyPress
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        key13(Asc(e.KeyChar))
    End Sub

    Private Sub txtadd1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtadd1.KeyPress, txtadd2.KeyPress, txtcity.KeyPress, txtstate.KeyPress
        key13(Asc(e.KeyChar))
    End Sub
    ''' <summary>
    ''' Reads one INI value through GetPrivateProfileString, which returns DefaultValue when the key
    ''' or file is missing. The result is capped at the 1024-character buffer.
    ''' </summary>
    Public Function INIRead(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As String) As String
        INIRead = ""
        Dim sBuffer As String
        Dim lSize As Integer
        sBuffer = Space$(1024)
        lSize = GetPrivateProfileString(SectionName, KeyName, DefaultValue, sBuffer, Len(sBuffer), INIPath)
        ' lSize is the number of characters copied, so only that prefix of the space-filled buffer
        ' is returned; a zero length returns "".
        If lSize > 0 Then INIRead = sBuffer.Substring(0, lSize)
    End Function
    Public Sub INIWrite(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal TheValue As String)
        WritePrivateProfileString(SectionName, KeyName, TheValue, INIPath)
    End Sub

    ''' <summary>
    ''' Saves the city to the INI file on each keystroke; an emptied box stores Surat, so clearing
    ''' the form resets the remembered city.
    ''' </summary>
    Private Sub txtcity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcity.TextChanged
        If txtcity.Text = "" Then
            INIWrite(sPath, "CityState_Registration", "City", "Surat")
        Else
            INIWrite(sPath, "CityState_Registration", "City", txtcity.Text)
        End If
    End Sub

    Private Sub txtstate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtstate.TextChanged
        If txtstate.Text = "" Then
            INIWrite(sPath, "CityState_Registration", "State", "Gujarat")
        Else
            INIWrite(sPath, "CityState_Registration", "State", txtstate.Text)
        End If
    End Sub

    ''' <summary>
    ''' Resets the form for a new user: it clears the fields, proposes a fresh code, sets the type
    ''' to User and the label to insert mode. It then restores city and state from the INI file.
    ''' </summary>
    Private Sub newdata()

        condb()
        ' cleartextbox writes the default city and state to the INI file, so the reads below
        ' return Surat and Gujarat.
        cleartextbox()
        codegenerate()
        txtusernm.Focus()
        cmbusertype.Text = "User"
        lblmode.Text = "INSERT MODE"

        sValue = INIRead(sPath, "CityState_Registration", "City", "Surat")
        If sValue = "Surat" Then
            txtcity.Text = "Surat"
        Else
            txtcity.Text = sValue
        End If
        sValue = INIRead(sPath, "CityState_Registration", "State", "Gujarat")
        If sValue = "Gujarat" Then
            txtstate.Text = "Gujarat"
        Else
            txtstate.Text = sValue
        End If
    End Sub

    Private Sub AddUserParameters(ByVal dt As String, ByVal empid As String)
        cmd.Parameters.AddWithValue("@CdUser", Convert.ToString(txtuserid.Text))
        cmd.Parameters.AddWithValue("@UserNm", txtusernm.Text)
        ' Encrypts with the same key text that the selection handler uses to decrypt, so a loaded
        ' password shows as plain text.
        cmd.Parameters.AddWithValue("@Pwd", ks002Lib.EncryptText(txtpassword.Text, "ENCRYPTION_KEY_PLACEHOLDER"))
        cmd.Parameters.AddWithValue("@UserTy", cmbusertype.Text)
        cmd.Parameters.AddWithValue("@Desig", txtdesig.Text)
        cmd.Parameters.AddWithValue("@BirthDate", dt.ToString())
        cmd.Parameters.AddWithValue("@Mobile", txtmobile.Text)
        cmd.Parameters.AddWithValue("@Phone", txtphoneno.Text)
        cmd.Parameters.AddWithValue("@Add1", txtadd1.Text)
        cmd.Parameters.AddWithValue("@Add2", txtadd2.Text)
        cmd.Parameters.AddWithValue("@City", txtcity.Text)
        cmd.Parameters.AddWithValue("@State", txtstate.Text)
        cmd.Parameters.AddWithValue("@Email", txtemailid.Text)
        cmd.Parameters.AddWithValue("@EmpId", empid)
    End Sub

    ''' <summary>
    ''' Saves the form. It resolves the chosen employee name to an id, then by lblmode either
    ''' updates the record keyed by txtuserid or inserts a new one. Before writing it checks for a
    ''' non-empty user name, a name no other record uses, and matching password and confirm fields.
    ''' After a successful write it refreshes the list, clears the form and proposes a new code.
    ''' </summary>
    Private Sub savedata()
        Dim dt As String
        Dim empid As String = ""


        ' With no employee chosen, empid stays "" and is stored as the EmpId value.
        If GridtxtEmployee.TextBox1.Text = "" Then
        Else
            cmd = New SqlClient.SqlCommand("select empid from mstemp where empnm=@empnm", cn)
            cmd.Parameters.AddWithValue("@empnm", GridtxtEmployee.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                    ' GetInt64 requires empid in mstemp to be a 64-bit integer column; the number
                    ' is stored as text in empid.
                    empid = dr.GetInt64(0)
                Else
                    empid = ""
                End If
            End If
            dr.Close()
            cn.Close()
        End If


        ' The birth date is sent as text, so 5 March 1990 is sent as "05-Mar-1990".
        dt = VB6.Format(Convert.ToString(dtpbirthdate.Text), "dd-MMM-yyyy")
        If txtusernm.Text = "" Then : MsgBox("Enter The User Name !! ", , MsgTitle)
        Else
            If lblmode.Text = "EDIT MODE" Then
                cn.Close()
                ' If the name still equals the selected list entry, it was not renamed, so the
                ' duplicate check is skipped.
                If lboxregistration.SelectedItem = txtusernm.Text Then
                    If txtpassword.Text = txtconfirm.Text Then
                        cmd = New SqlClient.SqlCommand("update MstAddUser set UserNm = @UserNm,pwd=@Pwd,UserTy=@UserTy,Desig=@Desig,BirthDate=@BirthDate,Mobile=@Mobile,Phone=@Phone,Add1=@Add1,Add2=@Add2,City=@City,State=@State,Email=@Email,EmpId=@EmpId where CdUser=@CdUser ", cn)
                        AddUserParameters(dt, empid)
                        cn.Open()
                        Dim x As Integer
                        x = cmd.ExecuteNonQuery
                        cn.Close()
                        If x > 0 Then
                            MsgBox("Record Is Updated Successfully !!", , MsgTitle)
                            lboxregistration.Items.Clear()
                            filllbox()
                            cleartextbox()
                            codegenerate()
                        Else
                            MsgBox("Record Is Not Updated !!", , MsgTitle)
                            lboxregistration.Items.Clear()
                            filllbox()
                        End If
                    Else
                        MsgBox("Password Mismatch !!!", , MsgTitle)
                        txtconfirm.Focus()
                    End If
                Else
                    ' A rename is checked only against other records; CdUser<>@CdUser excludes the
                    ' record being edited.
                    cmd = New SqlClient.SqlCommand("select UserNm from MstAddUser where UserNm=@UserNm and CdUser<>@CdUser", cn)
                    cmd.Parameters.AddWithValue("@UserNm", txtusernm.Text)
                    cmd.Parameters.AddWithValue("@CdUser", txtuserid.Text)
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        ' The duplicate message appears only when the returned name matches
                        ' case-insensitively; in every case where a row is found, nothing is
                        ' saved.
                        If String.Compare(txtusernm.Text, dr.GetString(0), True) = 0 Then
                            MsgBox(txtusernm.Text + " Is Exist In The DataBase !! ", , MsgTitle)
                            txtuserid.Focus()
                        Else
                        End If
                        dr.Close()
                        cn.Close()
                    Else
                        cn.Close()
                        If txtpassword.Text = txtconfirm.Text Then
                            cmd = New SqlClient.SqlCommand("update MstAddUser set UserNm = @UserNm,pwd=@Pwd,UserTy=@UserTy,Desig=@Desig,BirthDate=@BirthDate,Mobile=@Mobile,Phone=@Phone,Add1=@Add1,Add2=@Add2,City=@City,State=@State,Email=@Email,EmpId=@EmpId where CdUser=@CdUser ", cn)
                            AddUserParameters(dt, empid)
                            cn.Open()
                            Dim x As Integer
                            x = cmd.ExecuteNonQuery
                            cn.Close()
                            If x > 0 Then
                                MsgBox("Record Is Updated Successfully !!", , MsgTitle)
                                lboxregistration.Items.Clear()
                                filllbox()
                                cleartextbox()
                                codegenerate()
                            Else
                                MsgBox("Record Is Not Updated !!", , MsgTitle)
                                lboxregistration.Items.Clear()
                                filllbox()
                            End If
                        Else
                            MsgBox("Password Mismatch !!!", , MsgTitle)
                            txtconfirm.Focus()
                        End If
                    End If
                End If
            Else
                ' Insert mode checks the name against all existing users before inserting.
                cn.Close()
                cmd = New SqlClient.SqlCommand("select UserNm from MstAddUser where UserNm=@UserNm", cn)
                cmd.Parameters.AddWithValue("@UserNm", txtusernm.Text)
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If String.Compare(txtusernm.Text, dr.GetString(0), True) = 0 Then
                        MsgBox(txtusernm.Text + " Is Exist In The DataBase !! ", , MsgTitle)
                        txtuserid.Focus()
                    Else
                    End If
                    dr.Close()
                    cn.Close()
                Else
                    cn.Close()
                    If txtpassword.Text = txtconfirm.Text Then
                        cmd = New SqlClient.SqlCommand("insert into MstAddUser(CdUser,UserNm,Pwd,UserTy,Desig,BirthDate,Mobile,Phone,Add1,Add2,City,State,Email,CdUs,Host,EmpId) values(@CdUser,@UserNm,@Pwd,@UserTy," & _
                                                       "@Desig,@BirthDate,@Mobile,@Phone,@Add1,@Add2,@City,@State," & _
                                                       "@Email,@CdUs,@Host,@EmpId)", cn)
                        AddUserParameters(dt, empid)
                        ' The insert also records the current user's code and host1 in CdUs and
                        ' Host.
                        cmd.Parameters.AddWithValue("@CdUs", Convert.ToString(UserCode))
                        cmd.Parameters.AddWithValue("@Host", Convert.ToString(host1))
                        cn.Open()
                        Dim x As Integer
                        x = cmd.ExecuteNonQuery
                        cn.Close()
                        If x > 0 Then
                            MsgBox("Record Is Successfully Inserted !! ", , MsgTitle)
                            lboxregistration.Items.Clear()
                            filllbox()
                            cleartextbox()
                            codegenerate()
                        Else
                            MsgBox("Record Is Not Inserted !! ", , MsgTitle)
                            lboxregistration.Items.Clear()
                            filllbox()
                        End If
                        cn.Close()
                    Else
                        MsgBox("Password Mismatch !!!", , MsgTitle)
                        txtconfirm.Focus()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the user whose name is in txtusernm, which may have been typed rather than chosen
    ''' from the list. It looks up CdUser, deletes the MstAddUser row, then removes that user's
    ''' URights rows through cn1. The rights delete runs whether or not the first delete affected a
    ''' row.
    ''' </summary>
    Private Sub deletedata()
        Dim x, y As Integer
        Dim recordsAffected As Object
        ' The lookup is by name, so if the name matches no user, the "select the listbox item"
        ' message is shown.
        cmd = New SqlClient.SqlCommand("select CdUser from MstAddUser where UserNm=@UserNm ", cn)
        cmd.Parameters.AddWithValue("@UserNm", txtusernm.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            y = dr.GetInt32(0)
            cn.Close()
            cmd = New SqlClient.SqlCommand("delete from MstAddUser where CdUser=@CdUser", cn)
            cmd.Parameters.AddWithValue("@CdUser", Convert.ToString(y))
            cn.Open()
            x = cmd.ExecuteNonQuery()
            cn.Close()
            ' URights rows are matched on UserID against the deleted user's code.
            sql = "delete from URights where UserID='" & y & "'"
            cn1.Execute(sql, recordsAffected)
            If x > 0 Then
                MsgBox("Record Is Deleted Successfully !! ", , MsgTitle)
                lboxregistration.Items.Clear()
                filllbox()
                cleartextbox()
                codegenerate()
            Else
                MsgBox("Record Is Not Deleted !! ", , MsgTitle)
                lboxregistration.Items.Clear()
                filllbox()
            End If
        Else
            MsgBox("First Select The Listbox Items !! ", , MsgTitle)
        End If
    End Sub



    ''' <summary>
    ''' A new entry may be saved only if the Add right is granted.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        newdata()
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub

    ''' <summary>
    ''' Re-checks the right for the current mode: Add for insert and Edit for edit. A user with Add
    ''' but without Edit who tries to save an edited record has the form reset to insert mode and
    ''' nothing saved.
    ''' </summary>
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        If btnsave1.Enabled = False Then
            newdata()
        End If
        If btnsave1.Enabled = False Then
            Exit Sub
        Else
            savedata()
        End If
    End Sub

    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        Call deletedata()
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
    Private Sub Frm_AddUser_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    Private Sub PanBtn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub

    ''' <summary>
    ''' Enter in the employee picker moves focus to the birth date, continuing the Enter-key
    ''' sequence from the designation box.
    ''' </summary>
    Private Sub GridtxtEmployee_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtEmployee.TKeyPress
        If e.KeyChar = Chr(13) Then
            dtpbirthdate.Focus()
        End If
    End Sub

End Class
End Namespace
