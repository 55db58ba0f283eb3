' Sets up a GRN item-wise report form: on load it connects to the database, fills the date range,
' and configures an item-name lookup that stays disabled until its checkbox is ticked. Report type
' and item size come from an INI file, defaulting to WIN and 25, and are written back as soon as
' the user edits them. The user's rights for the GRN report menu entry decide which letters appear
' in LblRight and whether printing is allowed.
Imports System.Data.SqlClient

Namespace Inventory
Public Class Frm_GRNItemWiseSpecialReport

    Dim t1, t2, t3, t4, t5 As String
    Dim Cmd As SqlCommand
    Dim Dr As SqlDataReader
    Dim i, j As Integer
    Dim hfqry, genname, sql11 As String
    ''' <summary>
    ''' Load reads this INI file and the two TextChanged handlers write to it, so the chosen report
    ''' type and item size carry over to the next opening.
    ''' </summary>
    Private sPath As String = "C:\Windows\Dalmetix.ini"
    Private sValue As String
    Dim URights As URR

    Private Sub Frm_GRNItemWiseSpecialReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        condb()
        CenterForm(Me)
        ServerDate()

        ' The lookup lists item names from MstItm rows whose Data is ITM, sorted by name.
        gridtxtitemnm.DbQuery = "Select ItemNmE FROM MstItm where Data = 'ITM' order by ItemNmE"
        gridtxtitemnm.fieldnm = "ItemNmE"
        gridtxtitemnm.TabNm = "MstItm"
        gridtxtitemnm.Enabled = False
        dtpickerfrom.Text = fromdate
        dtpickerto.Value = CDate(ServerDateTime)

        ' An empty or missing entry falls back to WIN, and any other stored text is shown
        ' unchanged.
        sValue = INIRead(sPath, "GRN_ITEM_RPT_Type", "GRN ITEM RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        Else
            If sValue = "" Then
                ComboBox1.Text = "WIN"
            Else
                ComboBox1.Text = sValue
            End If
        End If

        ' The same fallback applies here: an empty or missing entry gives 25.
        sValue = INIRead(sPath, "GRN_Item_SZ", "GRN Item SZ", "")
        If sValue = "25" Then
            ItmSZ.Text = "25"
        Else
            If sValue = "" Then
                ItmSZ.Text = "25"
            Else
                ItmSZ.Text = sValue
            End If
        End If

        ' Rights become letters in a fixed order, so a user who has only Add and Printing sees
        ' "AP".
        Get_Right(UserCode, MDIParent1.GRNReportToolStripMenuItem.Tag, branch, 1, URights)
        Dim AA As String = ""
        If URights.Add = 1 Then AA = AA & "A"
        If URights.Edit = 1 Then AA = AA & "E"
        If URights.Del = 1 Then AA = AA & "D"
        If URights.Fshow = 1 Then AA = AA & "F"
        If URights.VEIW = 1 Then AA = AA & "V"
        If URights.Printing = 1 Then AA = AA & "P"
        LblRight.Text = AA
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If URights.Edit = False And URights.Add = False Then
            Exit Sub
        End If
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        frmset(Me)
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' The Printing right is checked again on each click, and the handler stops when it is
        ' zero.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        End If
    End Sub

    Private Sub chkitemnm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitemnm.CheckedChanged
        If chkitemnm.Checked = True Then
            gridtxtitemnm.Enabled = True
            gridtxtitemnm.TextBox1.Focus()
        Else
            ' Unticking clears the typed item name and calls gridvis, so no item filter is left
            ' behind.
            gridtxtitemnm.Enabled = False
            gridtxtitemnm.TextBox1.Text = ""
            gridtxtitemnm.gridvis()
        End If
    End Sub


    Private Sub ItmSZ_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItmSZ.TextChanged
        ' An emptied box stores 25, so the next load shows 25 instead of a blank.
        If ItmSZ.Text = "" Then
            INIWrite(sPath, "GRN_Item_SZ", "GRN Item SZ", "25")
        Else
            INIWrite(sPath, "GRN_Item_SZ", "GRN Item SZ", ItmSZ.Text)
        End If
    End Sub

    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        ' Clearing the combo stores WIN, which matches the fallback used on load.
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "GRN_ITEM_RPT_Type", "GRN ITEM RPT Type", "WIN")
        Else
            INIWrite(sPath, "GRN_ITEM_RPT_Type", "GRN ITEM RPT Type", ComboBox1.Text)
        End If
    End Sub

    Private Sub Frm_GRNItemWiseSpecialReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub
End Class
End Namespace
