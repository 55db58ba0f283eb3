' Entry form for manufacturing parts. On load it connects, reads the server date, centres itself,
' hides helper grid columns, shows the entry-number lookup only to admins, and loads the user's
' rights. URights, filled by UserRights, is shared state that every button handler reads to enable
' or disable its button before acting, so UserRights must run before any click.
Option Strict Off
Namespace Inventory
Public Class Frm_ManufacturingPartsEntry
    ''' <summary>
    ''' Permission flags for this form; a flag value of 0 means the right is not granted.
    ''' </summary>
    Dim URights As URR

    Private Sub Frm_ManufacturingPartsEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        ServerDate()
        CenterForm(Me)

        lblmode.BackColor = lbltitle.BackColor
        flx_Gr()
        If ADminlog = False Then
            gridtxtentno.Visible = False
        Else
            gridtxtentno.Visible = True
        End If
        UserRights()
    End Sub
    Public Sub UserRights()

        ' Rights are looked up for the current user and branch, keyed by the parts-entry menu
        ' item's Tag.
        Get_Right(UserCode, MDIParent1.PartsEntryToolStripMenuItem.Tag, branch, 1, URights)
        ' Builds a letter code for the granted rights; for example, Add=1, Edit=1 and Printing=1
        ' give "AEP".
        Dim a As String = ""
        If URights.Add = 1 Then a = a + "A"
        If URights.Edit = 1 Then a = a + "E"
        If URights.Del = 1 Then a = a + "D"
        If URights.Fshow = 1 Then a = a + "F"
        If URights.VEIW = 1 Then a = a + "V"
        If URights.Printing = 1 Then a = a + "P"
        LblRight.Text = a
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        ' Save stays enabled if either Add or Edit is granted and is disabled only when both are
        ' 0.
        If URights.Edit = 0 And URights.Add = 0 Then btnsave1.Enabled = False Else btnsave1.Enabled = True
    End Sub
    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent, so the form's controls already exist when it is called.
        frmset(Me)
    End Sub

    Private Sub flx_Gr()
        ' Zero width hides the odd columns 1 to 17 and column 18 without removing them from the
        ' grid.
        MSF.ColWidth(1) = 0
        MSF.ColWidth(3) = 0
        MSF.ColWidth(5) = 0
        MSF.ColWidth(7) = 0
        MSF.ColWidth(9) = 0
        MSF.ColWidth(11) = 0
        MSF.ColWidth(13) = 0
        MSF.ColWidth(15) = 0
        MSF.ColWidth(17) = 0
        MSF.ColWidth(18) = 0
    End Sub

    Private Sub Frm_ManufacturingPartsEntry_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        gridtxtentno.Visible = False
        ' A new entry is dated with the server time rather than the local clock.
        mtbdate.Text = Convert.ToString(ServerDateTime)
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' The month-close check runs first, so a closed month blocks saving whatever the user's
        ' rights.
        If ChkMonthEnd("Parts Entry", mtbdate.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        End If
        ' Insert mode needs the Add right and any other mode needs Edit; the button's Enabled
        ' state then acts as the gate.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        If btnsave1.Enabled = False Then
            Exit Sub
        End If
        If btnsave1.Enabled = False Then
            Exit Sub
        End If
    End Sub

    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then Exit Sub
    End Sub

    Private Sub gridtxtentno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtentno.TKeyPress
        ' Enter in the entry-number box calls its gridvis method and disables Save and Delete.
        If Asc(e.KeyChar) = Keys.Enter Then
            gridtxtentno.gridvis()
            btnsave1.Enabled = False
            btndelete1.Enabled = False
        End If
    End Sub
    Private Sub Panel8_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub
End Class
End Namespace
