' Sets up a GRN party-wise report screen and keeps two of its settings in an INI file. On load it
' connects, centres the form and fetches the server date. It then points the party lookup at
' ledger names and sets the date range from fromdate to the server date. It reads the report type
' and size from the INI file, defaulting to "WIN" and "25". Finally it turns the user's rights
' into letters and enables printing only when the printing right is set. Text-change handlers
' write the two settings back, and the check box toggles the party filter.
Imports System.Data.SqlClient

Namespace Inventory
Public Class Frm_GRNPartyWiseSpecialReport
    Dim t1, t2, t3, t4, t5 As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim i As Integer, j As Integer = 0
    Dim hfqry As String
    Dim genname As String
    Dim sql11 As String

    ''' <summary>
    ''' Load reads from this INI path and the TextChanged handlers write to it, so both settings
    ''' persist between sessions.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    Dim URights As URR
    Private Sub Frm_GRNPartyWiseSpecialReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        CenterForm(Me)
        Call ServerDate()
        gridtxtpartynm.DbQuery = "SELECT LedNmE FROM MstLedger order by LedNmE"
        gridtxtpartynm.fieldnm = "LedNmE"
        gridtxtpartynm.TabNm = "MstLedger"
        gridtxtpartynm.Enabled = False
        dtpickerfrom.Text = fromdate
        dtpickerto.Value = CDate(ServerDateTime)
        '=============================================================
        sValue = INIRead(sPath, "GRN_PARTY_RPT_Type", "GRN PARTY RPT Type", "")
        ' A missing or empty value falls back to "WIN"; any other stored text is shown unchanged.
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If
        '=============================================================
        sValue = INIRead(sPath, "GRN_PARTY_SZ", "GRN PARTY SZ", "")
        ' Setting SupSZ.Text here raises SupSZ_TextChanged, which writes the value straight back
        ' to the INI file.
        If sValue = "25" Then
            SupSZ.Text = "25"
        ElseIf sValue = "" Then
            SupSZ.Text = "25"
        Else
            SupSZ.Text = sValue
        End If
        '=============================================================
        Get_Right(UserCode, CLng(My.Forms.MDIParent1.GRNReportToolStripMenuItem.Tag), branch, 1, URights)
        Dim stRights As String

        ' Letters are appended in a fixed order; for example, Add=1 and Printing=1 with the rest 0
        ' gives "AP".
        stRights = ""
        If URights.Add = 1 Then stRights = stRights & "A"
        If URights.Edit = 1 Then stRights = stRights & "E"
        If URights.Del = 1 Then stRights = stRights & "D"
        If URights.Fshow = 1 Then stRights = stRights & "F"
        If URights.VEIW = 1 Then stRights = stRights & "V"
        If URights.Printing = 1 Then stRights = stRights & "P"
        LblRight.Text = stRights

        ' Only a Printing value of 0 disables the button; any other value enables it.
        Me.btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        '====================================================================

    End Sub

    '=================================================================
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Call frmset(Me)
    End Sub
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Rights are checked again at click time; nothing follows the check.
        Me.btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If Me.btnprint1.Enabled = False Then Exit Sub

    End Sub

    Private Sub chksuppliernm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chksuppliernm.CheckedChanged
        If chksuppliernm.Checked = True Then
            gridtxtpartynm.Enabled = True
            gridtxtpartynm.TextBox1.Focus()
        Else
            ' Unchecking clears the chosen party, so no stale name stays in the lookup.
            gridtxtpartynm.Enabled = False
            gridtxtpartynm.TextBox1.Text = ""
            gridtxtpartynm.gridvis()
        End If
    End Sub

    Private Sub SupSZ_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupSZ.TextChanged
        ' A blank size is stored as "25", so the next load shows 25 instead of an empty box.
        If SupSZ.Text = "" Then
            Call INIWrite(sPath, "GRN_PARTY_SZ", "GRN PARTY SZ", "25")
        Else
            Call INIWrite(sPath, "GRN_PARTY_SZ", "GRN PARTY SZ", SupSZ.Text)
        End If
    End Sub

    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        ' A blank report type is stored as "WIN", matching the load default.
        If ComboBox1.Text = "" Then
            Call INIWrite(sPath, "GRN_PARTY_RPT_Type", "GRN PARTY RPT Type", "WIN")
        Else
            Call INIWrite(sPath, "GRN_PARTY_RPT_Type", "GRN PARTY RPT Type", ComboBox1.Text)
        End If
    End Sub

    Private Sub Frm_GRNPartyWiseSpecialReport_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub
End Class
End Namespace
