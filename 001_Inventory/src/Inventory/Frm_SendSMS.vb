' Lets a user type a mobile number and a message, then queues the message by inserting a row into
' the SendSMS table of the SMS001 database instead of sending it directly. On load it builds the
' user's rights string and looks up the branch company's short name, which every send then stores
' with its row. The shared connection cn is closed and reopened around each query.
Option Strict Off
Option Explicit On
Imports Inventory.Module1
Imports System.Data.SqlClient
Namespace Inventory
Public Class Frm_SendSMS
    Dim URights As URR
    ''' <summary>
    ''' Set once on load and written to CmpShortName on every send.
    ''' </summary>
    Dim sname As String
    Dim cmd As SqlCommand

    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    Private Sub BtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNew.Click
        txtMobNo.Text = ""
        txtsmstext.Text = ""
        txtMobNo.Focus()
    End Sub

    Private Sub Frm_SendSMS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtMobNo.Text = ""
        txtsmstext.Text = ""
        txtMobNo.Focus()
        UserRights()
        ' This local cmd shadows the class-level field, which only the send handler uses.
        Dim cmd As New SqlCommand("SELECT ShortName FROM MstCmp where CmpNo=@CmpNo", cn)
        cmd.Parameters.AddWithValue("@CmpNo", branchno & "")
        ' Closing first lets Open succeed even if the shared connection was left open, since
        ' opening an open connection throws.
        cn.Close()
        cn.Open()
        sname = NullStr(cmd.ExecuteScalar)
        cn.Close()
        CenterForm(Me)
        lbltype.Visible = False
    End Sub
    Sub UserRights()
        Get_Right(UserCode, MDIParent1.SendSMSToolStripMenuItem.Tag, branch, 1, URights)
        Dim strtmp As String = ""
        ' Each granted right appends one letter in fixed order A, E, D, F, V, P, so Add plus View
        ' alone shows "AV".
        If URights.Add = 1 Then strtmp = strtmp + "A"
        If URights.Edit = 1 Then strtmp = strtmp + "E"
        If URights.Del = 1 Then strtmp = strtmp + "D"
        If URights.Fshow = 1 Then strtmp = strtmp + "F"
        If URights.VEIW = 1 Then strtmp = strtmp + "V"
        If URights.Printing = 1 Then strtmp = strtmp + "P"
        LblRight.Text = strtmp
    End Sub
    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub

    Private Sub BtnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSend.Click
        ' The number is rejected when blank or longer than 14 characters after trimming; the
        ' message is checked only once the number passes.
        If txtMobNo.Text.Trim = "" Or txtMobNo.Text.Trim.Length > 14 Then
            MsgBox("Please Enter a Valid Mobile Number.")
            txtMobNo.Focus()
            Exit Sub
           
        ElseIf txtsmstext.Text.Trim = "" Then
            MsgBox("Please Enter SMS Text To Send.")
            txtsmstext.Focus()
            Exit Sub
        End If
        Dim dtp As DateTime
        dtp = Date.Now
        cn.Close()
        cn.Open()
        sql = ""
        ' EntTyp and EntNo get fixed placeholders, status starts empty, and rdt takes the server's
        ' time through GETDATE.
        sql = "Insert Into SMS001.DBO.SendSMS (CmpShortName,MobileNo,EntTyp,EntNo,SMSText,status,rdt,Racref) Values(@CmpShortName,@MobileNo,'-',0,@SMSText,'',Getdate(),@Racref)"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@CmpShortName", sname & "")
        cmd.Parameters.AddWithValue("@MobileNo", txtMobNo.Text)
        ' The text is prefixed with cmpshortNm and "..", so "Hello" is stored as that name
        ' followed by "..Hello".
        cmd.Parameters.AddWithValue("@SMSText", cmpshortNm.ToString & ".." & txtsmstext.Text)
        cmd.Parameters.AddWithValue("@Racref", UserCode & "")
        cmd.ExecuteNonQuery()
        ' Clears both fields through the New handler, then shows lbltype until the next key typed
        ' in the number box hides it.
        BtnNew_Click(sender, e)
        lbltype.Visible = True
    End Sub

    Private Sub Frm_SendSMS_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub txtMobNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMobNo.KeyPress
        lbltype.Visible = False
        If Asc(e.KeyChar) = Keys.Enter Then
            txtsmstext.Focus()
        End If
        ' Enter first moves focus to the message box; the typed character is then replaced by the
        ' code onlynum returns.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
    End Sub

    Private Sub txtMobNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMobNo.TextChanged

    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub
End Class
End Namespace
