' Maintains terms-and-conditions rows in table MstInq through a flex grid. On load the form sets
' the tab order, reads the user's rights and fills the grid with every row. Saving inserts a row
' built from the text boxes and the entry-type combo, then clears the inputs and reloads the grid.
' Clicking a grid cell asks whether to save the change. If the status column was clicked, that
' cell's YES/NO value flips first. The status is then written back as N or Y, keyed by the Autono
' in column 1. Every database method closes and reopens the shared connection cn itself.
Imports System.Data
Imports System.Data.SqlClient
Namespace Inventory
Public Class Frm_TermAndConditionMaster
    Dim cmd As New SqlCommand

    Dim purdbname As String, status As String

    Dim URights As URR

    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    Private Sub Frm_TermAndConditionMaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        CmbEntTyp.Focus()
        ' Preselects INQUIRY as the entry type that BtnSave_Click sends with a new row.
        CmbEntTyp.SelectedItem = "INQUIRY"
        ' The counter gives consecutive tab indexes 0 to 3, so Enter, turned into Tab by
        ' TxtTitle_KeyPress, moves through title, condition and status, then to save.
        Dim Ctrl As Integer = 0
        Me.TxtTitle.TabIndex = Ctrl : Ctrl = Ctrl + 1
        Me.TxtCondition.TabIndex = Ctrl : Ctrl = Ctrl + 1
        Me.TxtStatus.TabIndex = Ctrl : Ctrl = Ctrl + 1
        Me.BtnSave.TabIndex = Ctrl : Ctrl = Ctrl + 1


        ' Rights must be loaded before the user acts, because the save and grid-click handlers
        ' both test URights.
        UserRights()
        FillGridView()
    End Sub
    Public Sub UserRights()
        ' Rights are read for the purchase-entry menu item's tag. Each granted flag adds one
        ' letter to LblRight; add and view alone give "AV".
        Get_Right(UserCode, CLng(MDIParent1.PurchaseEntryToolStripMenuItem.Tag), branch, 1, URights)
        Dim rgt As String = ""
        If URights.Add = 1 Then
            rgt = rgt + "A"
        End If

        If URights.Edit = 1 Then
            rgt = rgt + "E"
        End If

        If URights.Del = 1 Then
            rgt = rgt + "D"
        End If

        If URights.Fshow = 1 Then
            rgt = rgt + "F"
        End If

        If URights.VEIW = 1 Then
            rgt = rgt + "V"
        End If

        If URights.Printing = 1 Then
            rgt = rgt + "P"
        End If

        LblRight.Text = rgt
    End Sub
    Private Sub FillGridView()
        ' Setting Rows to 1 and then 2 drops all old data rows, leaving header row 0 and one blank
        ' row.
        AxMSFlexGrid1.Rows = 1
        AxMSFlexGrid1.Rows = 2
        Dim i As Integer
        ' s is the grid row being written, starting below the header. i is the column, 1 to 5 for
        ' Autono, EntTyp, Title, Condition and Status.
        Dim s As Integer = 1
        cmd = New SqlCommand("SELECT     Autono, EntTyp, Title, Condition, Status FROM  MstInq", cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        While dr.Read = True

            Dim val As String
            i = 1
            ' The grid grows by one row before each record is written. After n records Rows is
            ' n+2: rows 1 to n are filled and one blank row stays at the end.
            AxMSFlexGrid1.Rows = AxMSFlexGrid1.Rows + 1
            ' Convert.ToString turns NULL into an empty string, so the single-space test cannot
            ' fail before the IsDBNull test runs.
            If (Convert.ToString(dr.GetValue(0)) <> " ") And (dr.IsDBNull(0) = False) Then
                val = dr.Item(0)
                AxMSFlexGrid1.set_TextMatrix(s, i, val.ToString)
            End If
            i = 2
            If (Convert.ToString(dr.GetValue(1)) <> " ") And (dr.IsDBNull(1) = False) Then
                val = dr.Item(1)
                AxMSFlexGrid1.set_TextMatrix(s, i, val.ToString)
            End If

            i = 3

            If (Convert.ToString(dr.GetValue(2)) <> " ") And (dr.IsDBNull(2) = False) Then
                val = dr.Item(2)
                AxMSFlexGrid1.set_TextMatrix(s, i, val.ToString)
            End If
            i = 4
            If (Convert.ToString(dr.GetValue(3)) <> " ") And (dr.IsDBNull(3) = False) Then
                val = dr.Item(3)
                AxMSFlexGrid1.set_TextMatrix(s, i, val.ToString)
            End If
            i = 5
            ' A blank, NULL or "N" status shows NO on color (192,192,255). Any other value, such
            ' as "Y", shows YES on (255,192,255). The click handler reads these colors later.
            If (Convert.ToString(dr.GetValue(4)) = " ") Or IsDBNull(dr.GetValue(4)) Then
                AxMSFlexGrid1.set_TextMatrix(s, i, "NO")
                AxMSFlexGrid1.Col = i
                AxMSFlexGrid1.Row = s
                AxMSFlexGrid1.CellBackColor = Color.FromArgb(192, 192, 255)
                status = ""
            ElseIf dr.GetString(4) = "N" Then
                AxMSFlexGrid1.set_TextMatrix(s, i, "NO")
                AxMSFlexGrid1.Col = i
                AxMSFlexGrid1.Row = s
                AxMSFlexGrid1.CellBackColor = Color.FromArgb(192, 192, 255)
            Else
                AxMSFlexGrid1.set_TextMatrix(s, i, "YES")
                AxMSFlexGrid1.Col = i
                AxMSFlexGrid1.Row = s
                AxMSFlexGrid1.CellBackColor = Color.FromArgb(255, 192, 255)
            End If
            s = s + 1
        End While
        cn.Close()
    End Sub

    Private Sub TxtTitle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTitle.KeyPress, BtnSave.KeyPress, TxtCondition.KeyPress, TxtStatus.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
            e.Handled = False
        End If
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        ' Without the add right the method returns before anything is written.
        If URights.Add <> 1 Then
            MsgBox("You Have No Rights To Add", MsgBoxStyle.OkOnly, MsgTitle)
            Exit Sub
        End If
        Dim insexpr As String
        insexpr = "INSERT INTO MstInq (Title, EntTyp, Condition, Status) VALUES (@Title, @EntTyp, @Condition, @Status)"
        Dim cmd As New SqlCommand(insexpr, cn)
        cmd.Parameters.AddWithValue("@Title", TxtTitle.Text)
        cmd.Parameters.AddWithValue("@EntTyp", Convert.ToString(CmbEntTyp.SelectedItem))
        cmd.Parameters.AddWithValue("@Condition", TxtCondition.Text)
        cmd.Parameters.AddWithValue("@Status", TxtStatus.Text)
        cn.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            cn.Close()
        End Try
        clear()
        FillGridView()
    End Sub
    Private Sub clear()
        TxtTitle.Clear()
        TxtCondition.Clear()
        TxtStatus.Clear()
    End Sub

    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        Close()
    End Sub

    Private Sub AxMSFlexGrid1_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxMSFlexGrid1.ClickEvent
        If URights.Edit <> 1 Then
            MsgBox("You Have No Rights To Edit", MsgBoxStyle.OkOnly, MsgTitle)
            Exit Sub
        End If
        If AxMSFlexGrid1.Col = 5 Then
            ' The cell color, not its text, decides the flip: the YES color becomes NO, and any
            ' other color becomes YES.
            If AxMSFlexGrid1.CellBackColor = Color.FromArgb(255, 192, 255) Then
                AxMSFlexGrid1.Text = "NO"
                AxMSFlexGrid1.CellBackColor = Color.FromArgb(192, 192, 255)
            Else
                AxMSFlexGrid1.Text = "YES"
                AxMSFlexGrid1.CellBackColor = Color.FromArgb(255, 192, 255)
            End If
        End If
        ' The prompt appears for any clicked cell. For columns other than 5, the update rewrites
        ' the row's current status unchanged.
        If MsgBox("Do You Want To Change ", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
            cn.Close()
            cmd = New SqlCommand("update MstInq set status =@status where  autono=@autono", cn)
            ' NO is stored as N and anything else as Y, matching the codes that FillGridView
            ' reads.
            cmd.Parameters.AddWithValue("@status", IIf(AxMSFlexGrid1.get_TextMatrix(AxMSFlexGrid1.Row, 5) = "NO", "N", "Y"))
            cmd.Parameters.AddWithValue("@autono", AxMSFlexGrid1.get_TextMatrix(AxMSFlexGrid1.Row, 1))
            cn.Open()
            cmd.ExecuteNonQuery()
            cn.Close()
            FillGridView()
        Else
            ' Reloading restores the grid from the database, which undoes an unsaved color flip
            ' made above.
            FillGridView()
        End If
    End Sub

    Private Sub Frm_TermAndConditionMaster_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

End Class
End Namespace
