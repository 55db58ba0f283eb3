' Data-entry form for manufacturing machine records. On load it centers itself, calls ServerDate,
' hides helper columns in four grids, and uses the admin flag to decide whether the machine code
' can be typed and the entry-number picker is shown. UserRights then loads the user's rights into
' URights and enables save, delete and print to match. Each button handler re-checks the relevant
' right before going on. Paint handlers pass the form, panels and tab pages to shared repaint
' helpers.
Option Strict Off
Option Explicit On
Namespace Inventory
Public Class Frm_ManufacturingMachineEntry
    ''' <summary>
    ''' Passed to Get_Right inside UserRights; the button handlers read it afterwards, so UserRights
    ''' must run before any of them.
    ''' </summary>
    Dim URights As URR
    Private Sub Frm_ManufacturingMachineEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call CenterForm(Me)
        Call ServerDate()
        ' Setting a column width to zero hides the column while it stays in the grid. MSF and MSF1
        ' hide odd columns 1 to 13 plus 14; MSF2 also hides 15 and 16; MSF3 hides 12.
        Call flx_Gr()
        Call flx_Gr1()
        Call flx_Gr2()
        Call flx_Gr3()
        ' Non-admin users cannot edit the machine code, and the entry-number picker is hidden from
        ' them.
        If ADminlog = False Then
            txtmachinecode.ReadOnly = True
            gridtxtentno.Visible = False
        Else
            txtmachinecode.ReadOnly = False
            gridtxtentno.Visible = True
        End If
        UserRights()
    End Sub
    Public Sub UserRights()
        ' The menu item's Tag is converted with CLng and passed as the key for the rights lookup.
        ' A non-numeric Tag makes CLng throw.
        Call Get_Right(UserCode, CLng(My.Forms.MDIParent1.MachineEntryToolStripMenuItem.Tag), branch, 1, URights)
        ' The label shows one letter per granted right in fixed order. For example, Add and Print
        ' alone give "AP".
        Dim Ustr As String = ""
        If URights.Add = 1 Then Ustr = Ustr & "A"
        If URights.Edit = 1 Then Ustr = Ustr & "E"
        If URights.Del = 1 Then Ustr = Ustr & "D"
        If URights.Fshow = 1 Then Ustr = Ustr & "F"
        If URights.VEIW = 1 Then Ustr = Ustr & "V"
        If URights.Printing = 1 Then Ustr = Ustr & "P"
        LblRight.Text = Ustr
        ' IIf returns Object, and Option Strict Off lets it convert implicitly to Boolean.
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        ' Save stays usable if either Add or Edit is granted, because the same button serves both
        ' new and existing records.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If
    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call frmset(Me)
    End Sub
    Private Sub flx_Gr()
        MSF.set_ColWidth(1, 0)
        MSF.set_ColWidth(3, 0)
        MSF.set_ColWidth(5, 0)
        MSF.set_ColWidth(7, 0)
        MSF.set_ColWidth(9, 0)
        MSF.set_ColWidth(11, 0)
        MSF.set_ColWidth(13, 0)
        MSF.set_ColWidth(14, 0)
    End Sub
    Private Sub flx_Gr1()
        MSF1.set_ColWidth(1, 0)
        MSF1.set_ColWidth(3, 0)
        MSF1.set_ColWidth(5, 0)
        MSF1.set_ColWidth(7, 0)
        MSF1.set_ColWidth(9, 0)
        MSF1.set_ColWidth(11, 0)
        MSF1.set_ColWidth(13, 0)
        MSF1.set_ColWidth(14, 0)
    End Sub
    Private Sub flx_Gr2()
        MSF2.set_ColWidth(1, 0)
        MSF2.set_ColWidth(3, 0)
        MSF2.set_ColWidth(5, 0)
        MSF2.set_ColWidth(7, 0)
        MSF2.set_ColWidth(9, 0)
        MSF2.set_ColWidth(11, 0)
        MSF2.set_ColWidth(13, 0)
        MSF2.set_ColWidth(15, 0)
        MSF2.set_ColWidth(16, 0)
    End Sub
    Private Sub flx_Gr3()
        MSF3.set_ColWidth(1, 0)
        MSF3.set_ColWidth(3, 0)
        MSF3.set_ColWidth(5, 0)
        MSF3.set_ColWidth(7, 0)
        MSF3.set_ColWidth(9, 0)
        MSF3.set_ColWidth(11, 0)
        MSF3.set_ColWidth(12, 0)
    End Sub

    Private Sub Frm_ManufacturingMachineEntry_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Call FormRePaint(Me)
    End Sub
    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

        Call GropboxRePaint(Panel1)
    End Sub
    Private Sub TabPage1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage1.Paint
        Call GropboxRePaint(TabPage1)
    End Sub

    Private Sub TabPage2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage2.Paint
        Call GropboxRePaint(TabPage2)
    End Sub

    Private Sub TabPage3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage3.Paint
        Call GropboxRePaint(TabPage3)
    End Sub
    Private Sub TabPage4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage4.Paint
        Call GropboxRePaint(TabPage4)
    End Sub
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        gridtxtentno.Visible = False
        ' The start date defaults to the server time, converted to text.
        mtbmmstartdate.Text = Convert.ToString(ServerDateTime)
        ' A new record can only be saved with the Add right.
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click

        ' The mode label picks which right governs saving. The label text is upper-cased so its
        ' casing does not matter.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        ' If the re-checked right left the button disabled, the handler stops here.
        If btnsave1.Enabled = False Then Exit Sub
        If btnsave1.Enabled = False Then Exit Sub
    End Sub

    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        ' Searching opens an existing record, so saving depends on Edit and deleting on Del.
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then Exit Sub
    End Sub

    Private Sub gridtxtentno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtentno.TKeyPress
        ' Character code 13 is the Enter key. After gridvis, save and delete are disabled until
        ' another handler re-enables them.
        If Asc(e.KeyChar) = 13 Then
            gridtxtentno.gridvis()
            btnsave1.Enabled = False
            btndelete1.Enabled = False
        End If
    End Sub

    Private Sub Panel8_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        Call GropboxRePaint(Panel8)
    End Sub

End Class
End Namespace
