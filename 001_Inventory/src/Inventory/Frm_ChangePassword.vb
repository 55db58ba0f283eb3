' Lets the signed-in user change their password. The load handler calls Get_Right, reads the
' URights fields as letter codes and decides whether saving is allowed. The save button checks
' rights again before savedata runs. savedata decrypts the stored password, compares it with the
' old one typed, and writes the new one encrypted once both new entries match. The shared cn
' connection and sql string are reused by every query, and each query closes cn before opening it.
Namespace Inventory
Public Class Frm_ChangePassword
    Dim dr As SqlClient.SqlDataReader
    Dim cmd As SqlClient.SqlCommand
    Dim f1 As Integer = 0
    Dim URights As URR

#Region "LOAD EVENT"
    Private Sub Frm_ChangePassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        CenterForm(Me)
        Me.BackColor = bkgcolor
        txtoldpwd.Focus()
        condb()

        ServerDate()
        Call Get_Right(UserCode, MDIParent1.ChangePasswordToolStripMenuItem.Tag, branch, 1, URights)

        ' Letters are appended in the fixed order A, E, D, F, V, P. For example, Add=1, Edit=1 and
        ' Printing=1 with the rest 0 gives "AEP".
        Dim strRight As String = ""
        If URights.Add = 1 Then strRight = strRight + "A"
        If URights.Edit = 1 Then strRight = strRight + "E"
        If URights.Del = 1 Then strRight = strRight + "D"
        If URights.Fshow = 1 Then strRight = strRight + "F"
        If URights.VEIW = 1 Then strRight = strRight + "V"
        If URights.Printing = 1 Then strRight = strRight + "P"
        LblRight.Text = strRight

        ' Saving stays enabled if either Add or Edit is 1. It is disabled only when both are 0.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If

    End Sub
#End Region

#Region "FORM CONSTRUCTOR"

    Public Sub New()
        InitializeComponent()
        ' frmset runs after InitializeComponent so that the form's controls already exist when it
        ' is applied.
        frmset(Me)
    End Sub

#End Region

#Region "CLEAR TEXT BOX"
    ''' <summary>
    ''' Empties all three password boxes. It is called after a successful update and when the click
    ''' handler finds no Edit right.
    ''' </summary>
    Sub cleartextbox()
        txtconnewpwd.Text = ""
        txtnewpwd.Text = ""
        txtoldpwd.Text = ""

    End Sub

#End Region

#Region "TXTNAME TEXT BOX EVENT"

    ''' <summary>
    ''' Each box's GotFocus and LostFocus pair swaps its back colour between go_txt and lo_txt to
    ''' highlight the active field.
    ''' </summary>
    Private Sub txtusernm_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtoldpwd.GotFocus
        txtoldpwd.BackColor = go_txt
    End Sub

    Private Sub txtusernm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtoldpwd.KeyPress, txtnewpwd.KeyPress, txtconnewpwd.KeyPress
        ' One handler serves the KeyPress of all three boxes and passes key13 the character code
        ' of the key pressed.
        key13(Asc(e.KeyChar))
    End Sub

    Private Sub txtusernm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtoldpwd.LostFocus
        txtoldpwd.BackColor = lo_txt
    End Sub
#End Region

#Region "TXTPASSWORD TEXT BOX EVENT"

    Private Sub txtpassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtnewpwd.GotFocus
        txtnewpwd.BackColor = go_txt
    End Sub


    Private Sub txtpassword_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtnewpwd.LostFocus
        txtnewpwd.BackColor = lo_txt
    End Sub
#End Region

#Region "TXTCONFIRM PASSWORD TEXTBOX EVENT"

    Private Sub txtconfirm_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtconnewpwd.GotFocus
        txtconnewpwd.BackColor = go_txt
    End Sub

    Private Sub txtconfirm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtconnewpwd.LostFocus
        txtconnewpwd.BackColor = lo_txt
    End Sub
#End Region

#Region "SAVE DATA IN THE DATABASE"
    ''' <summary>
    ''' Looks up the row by UserNm, then updates the row by UserCode. The outcome is reported in a
    ''' message box, and focus returns to the field at fault.
    ''' </summary>
    Private Sub savedata()

        sql = "select pwd from MstAddUser where UserNm=@UserNm"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@UserNm", UserNm.ToString)

        ' cn is closed before Open because SqlConnection.Open throws when the connection is
        ' already open.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        Dim i As Integer

        If dr.Read = True Then
            ' Compares the decrypted stored value with the typed old password as an exact,
            ' case-sensitive string match.
            If ks002Lib.DecryptText(dr.GetString(0), "ENCRYPTION_KEY_PLACEHOLDER") = txtoldpwd.Text Then
                cn.Close()
                If txtnewpwd.Text = txtconnewpwd.Text Then
                    sql = "Update MstAddUser set pwd=@pwd where CdUser=@CdUser"
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@pwd", ks002Lib.EncryptText(txtnewpwd.Text, "ENCRYPTION_KEY_PLACEHOLDER"))
                    cmd.Parameters.AddWithValue("@CdUser", UserCode.ToString())
                    cn.Close()
                    cn.Open()
                    i = cmd.ExecuteNonQuery
                    cn.Close()
                    ' ExecuteNonQuery returns the number of rows affected, so 0 means no row had a
                    ' matching CdUser.
                    If i > 0 Then
                        MsgBox("Record Is Updated Successfully !!", MsgBoxStyle.OkOnly, MsgTitle)
                        cleartextbox()

                    Else
                        MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
                    End If

                Else
                    MsgBox("Please Check New Password & Confirm Password , Password Mis-Matched !!!", MsgBoxStyle.OkOnly, MsgTitle)
                    txtconnewpwd.Focus()
                End If


            Else
                MsgBox("Old Password Is Wrong, So Try Again !!", MsgBoxStyle.OkOnly, MsgTitle)
                txtoldpwd.Focus()
            End If
        Else

        End If
        ' This runs after every branch, so the reader and the connection are released whether the
        ' update happened or not.
        dr.Close()
        cn.Close()

    End Sub
#End Region

#Region "SAVE BTN EVENT"
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' Only Edit is checked at click time. With Edit=0 the button becomes disabled, the boxes
        ' are cleared and savedata is skipped.
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        If btnsave1.Enabled = False Then cleartextbox()
        If btnsave1.Enabled = False Then Exit Sub
        savedata()
    End Sub
#End Region

#Region "EXIT BTN EVENT"
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Close()
    End Sub
#End Region

    Private Sub Frm_ChangePassword_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The form and both panels are redrawn through shared helpers on every paint.
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub PanBtn_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub
End Class
End Namespace
