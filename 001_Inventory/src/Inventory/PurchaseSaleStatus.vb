' Shows purchase or sale invoices from a chosen date range in a flex grid and lets the user flip
' each invoice's Y/N status. On load, the form builds a rights string, sets the default options
' and fills in the date range. btnsave_Click builds a SELECT against TrnPur or TrnSale into the
' shared cmd field, and findrecords runs it and writes one grid row per record. Clicking the
' status column flips that cell, writes the new status back by autono once the user confirms, and
' then reruns the search. The shared connection cn is closed and reopened around each use.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Public Class PurchaseSaleStatus
    Private g As Integer
    Private v As Integer
    ''' <summary>
    ''' Grid row that findrecords writes next; it starts at 1 because row 0 is the header.
    ''' </summary>
    Private k As Integer
    ''' <summary>
    ''' Grid column that findrecords is writing, from 1 to 8 in query column order.
    ''' </summary>
    Private j As Integer
    Dim Status As String
    ''' <summary>
    ''' Shared command: btnsave_Click builds the SELECT here, findrecords executes it, and the grid
    ''' click handler replaces it with an UPDATE.
    ''' </summary>
    Dim cmd As New SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim URights As URR
    Private Sub PurchaseSaleStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Get_Right(UserCode, MDIParent1.PurchaseSaleStatusToolStripMenuItem.Tag, branch, 1, URights)
        Dim ass As String
        ' One letter is appended, in the fixed order A, E, D, F, V, P, for each right equal to 1;
        ' for example, Add and Printing alone give "AP".
        ass = ""
        If URights.Add = 1 Then
            ass = ass + "A"
        End If
        If URights.Edit = 1 Then
            ass = ass + "E"
        End If

        If URights.Del = 1 Then
            ass = ass + "D"
        End If

        If URights.Fshow = 1 Then
            ass = ass + "F"
        End If

        If URights.VEIW = 1 Then
            ass = ass + "V"
        End If

        If URights.Printing = 1 Then
            ass = ass + "P"
        End If
        LblRight.Text = ass
        rball.Checked = True
        rbbillno.Checked = True
        gridpartynm.DbQuery = "Select LedNme from MstLedger where approve='1'  order by LedNme"
        ' Width 0 hides column 8, which holds autono; the click handler reads it back to know
        ' which invoice row to update.
        AxMSFlexGrid2.set_ColWidth(8, 0)

        gridpartynm.fieldnm = "LedNmE"
        gridpartynm.TabNm = "MstLedger"
        ' This replaces the query set above, so the party list only offers ledgers used as parties
        ' in TrnPurchaseOrder.
        gridpartynm.DbQuery = "SELECT DISTINCT dbo.MstLedger.LedNmE" & _
                " FROM dbo.TrnPurchaseOrder INNER JOIN dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed order by dbo.MstLedger.LedNmE"

        gridpartynm.TextBox1.Width = gridpartynm.Width
        ' If today falls inside the accounting period, the range runs from fromdate to the
        ' server's current time; otherwise the whole period is used.
        If Now >= AccPeriodFromDt And Now <= AccPeriodTodt Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = AccPeriodFromDt
            dtpickerto.Text = AccPeriodTodt
        End If
    End Sub

    Private Sub gridpartynm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridpartynm.Load

    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        Dim key, Where As String
        Dim st, et As String
        st = Support.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        et = Support.Format(dtpickerto.Text, "dd/mmm/yyyy")
        ' The dates are embedded as dd/mmm/yyyy literals, and "1 = 1" lets every later filter
        ' start with "and"; only rows with iseditdel 'c' are listed.
        Where = " WHERE 1 = 1 and  invdt between '" & st & "' and '" & et & "' and iseditdel='c' "
        key = " order by "
        If rbpurchase.Checked Then
            ' The party filter is added only when the picker text is non-blank; its parameter is
            ' supplied later in every case.
            If gridpartynm.TextBox1.Text.Trim <> "" Then
                Where = Where & "  And PartyNm=@PartyNm"
            End If
            If rbyes.Checked Then
                Where = Where & " and status='y'"
            ElseIf rbno.Checked Then
                Where = Where & " and status='N'"
            End If
            If rbbillno.Checked Then
                ' Purchase bill numbers are cast to int so that, for example, 9 sorts before 10;
                ' the sale branch sorts invno as stored.
                key = key & " convert (int,invno) "
            ElseIf rbdate.Checked Then
                key = key & " invdt "
            ElseIf rbparty.Checked Then
                key = key & " partynm "
            ElseIf rbamount.Checked Then
                key = key & " ta15 "
            End If

            If Where = "" Then
                cmd = New SqlClient.SqlCommand("SELECT InvNo,InvDT,PartyNm,Ta15,Tm_RecAmt, ISNULL(PenPayment, 0) AS PenPayment,Status,autono FROM TrnPur", cn)
            Else
                cmd = New SqlClient.SqlCommand("SELECT InvNo,InvDT,PartyNm,Ta15,Tm_RecAmt, ISNULL(PenPayment, 0) AS PenPayment,Status,autono FROM TrnPur " + Where + key, cn)
            End If
        Else
            ' Any state other than purchase is treated as sale, and the sale option is forced on
            ' so the click handler picks the TrnSale update.
            rbsale.Checked = True
            If gridpartynm.TextBox1.Text.Trim <> "" Then
                Where = Where & "  And PartyNm=@PartyNm"
            End If
            If rbyes.Checked Then
                Where = Where & " and status='y'"
            ElseIf rbno.Checked Then
                Where = Where & " and status='N'"
            End If
            If rbbillno.Checked Then
                key = key & " invno "
            ElseIf rbdate.Checked Then
                key = key & " invdt "
            ElseIf rbparty.Checked Then
                key = key & " partynm "

            ElseIf rbamount.Checked Then
                key = key & " ta15 "

            End If

            If Where = "" Then
                cmd = New SqlClient.SqlCommand("SELECT InvNo,InvDT,PartyNm,Ta15,Tm_RecAmt, ISNULL(PenPayment, 0) AS PenPayment,Status,autono FROM TrnSale ", cn)
            Else
                cmd = New SqlClient.SqlCommand("SELECT InvNo,InvDT,PartyNm,Ta15,Tm_RecAmt, ISNULL(PenPayment, 0) AS PenPayment,Status,autono FROM TrnSale " + Where + key, cn)
            End If
        End If
        cmd.Parameters.AddWithValue("@PartyNm", gridpartynm.TextBox1.Text)

        findrecords()
    End Sub
    Sub findrecords()
        ' Closing first means Open succeeds whatever state the shared connection was left in.
        cn.Close()
        cn.Open()
        Try
        k = 1
        dr = cmd.ExecuteReader
        ' Setting 1 then 2 rows drops old results and leaves the header plus one blank row 1,
        ' where the first record goes.
        AxMSFlexGrid2.Rows = 1
        AxMSFlexGrid2.Rows = 2

        Dim dr1 As String = ""
        AxMSFlexGrid2.Visible = False
        While dr.Read
            j = 1
            ' A row is added before each record is written to row k, so after n records the grid
            ' has n+2 rows, with data in rows 1 to n and a blank last row.
            AxMSFlexGrid2.Rows += 1
            ' Each cell is written only when the value is neither null nor a single space;
            ' otherwise it stays empty.
            If (Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False) Then
                dr1 = dr(0)
                AxMSFlexGrid2.set_TextMatrix(k, j, dr1.ToString)
            End If
            j = 2
            If (Convert.ToString(dr.GetValue(1)) <> " " And dr.IsDBNull(1) = False) Then
                Dim dr2 As Date
                dr2 = dr.GetDateTime(1)
                dr1 = dr2.ToShortDateString
                AxMSFlexGrid2.set_TextMatrix(k, j, dr1.ToString)
            End If
            j = 3
            If (Convert.ToString(dr.GetValue(2)) <> " " And dr.IsDBNull(2) = False) Then
                dr1 = dr.GetString(2)
                AxMSFlexGrid2.set_TextMatrix(k, j, dr1.ToString)
            End If
            j = 4
            If (Convert.ToString(dr.GetValue(3)) <> " " And dr.IsDBNull(3) = False) Then
                ' GetDouble expects the amount columns to come back as SQL float values.
                dr1 = dr.GetDouble(3)
                AxMSFlexGrid2.set_TextMatrix(k, j, dr1.ToString)
            End If
            j = 5
            If (Convert.ToString(dr.GetValue(4)) <> " " And dr.IsDBNull(4) = False) Then
                dr1 = dr.GetDouble(4)
                AxMSFlexGrid2.set_TextMatrix(k, j, dr1.ToString)
            End If
            j = 6
            If (Convert.ToString(dr.GetValue(5)) <> " " And dr.IsDBNull(5) = False) Then
                dr1 = dr.GetDouble(5)
                AxMSFlexGrid2.set_TextMatrix(k, j, dr1.ToString)
            End If
            j = 7
            ' A null or blank status displays as NO, the same as 'N'; any other value displays as
            ' YES. The light-blue NO and pink YES colours are what the click handler later tests.
            If Convert.ToString(dr.GetValue(6)) = " " Or IsDBNull(dr.GetValue(6)) Then
                AxMSFlexGrid2.set_TextMatrix(k, j, "NO")
                AxMSFlexGrid2.Col = j
                AxMSFlexGrid2.Row = k
                AxMSFlexGrid2.CellBackColor = Color.FromArgb(192, 192, 255)
                Status = ""
            ElseIf dr.GetString(6) = "N" Then
                AxMSFlexGrid2.set_TextMatrix(k, j, "NO")
                AxMSFlexGrid2.Col = j
                AxMSFlexGrid2.Row = k
                AxMSFlexGrid2.CellBackColor = Color.FromArgb(192, 192, 255)
            Else
                AxMSFlexGrid2.set_TextMatrix(k, j, "YES")
                AxMSFlexGrid2.Col = j
                AxMSFlexGrid2.Row = k
                AxMSFlexGrid2.CellBackColor = Color.FromArgb(255, 192, 255)
            End If

            j = 8
            If (Convert.ToString(dr.GetValue(7)) <> " " And dr.IsDBNull(7) = False) Then
                dr1 = dr(7)
                AxMSFlexGrid2.set_TextMatrix(k, j, dr1.ToString)
            End If
            k = k + 1
        End While
        AxMSFlexGrid2.Visible = True
        Finally
            If dr IsNot Nothing Then dr.Close()
            cn.Close()
        End Try
    End Sub

    Private Sub AxMSFlexGrid2_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxMSFlexGrid2.ClickEvent
        ' Column 7 is the status column; clicks on other columns do nothing.
        If AxMSFlexGrid2.Col = 7 Then
            ' The cell's back colour, not its text, decides which way the status flips.
            If AxMSFlexGrid2.CellBackColor = Color.FromArgb(255, 192, 255) Then
                AxMSFlexGrid2.Text = "NO"
                AxMSFlexGrid2.CellBackColor = Color.FromArgb(192, 192, 255)
            Else
                AxMSFlexGrid2.Text = "YES"
                AxMSFlexGrid2.CellBackColor = Color.FromArgb(255, 192, 255)
            End If
            If rbpurchase.Checked = True Then
                ' On Yes, the new status comes from the displayed text and autono from hidden
                ' column 8; either answer reruns the search, so a refused change is redrawn from
                ' the stored values.
                If MsgBox("Do You Want To Change ", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                    cn.Close()
                    cmd = New SqlCommand("update trnpur set status =@Status where  autono=@AutoNo ", cn)
                    cmd.Parameters.AddWithValue("@Status", IIf(AxMSFlexGrid2.get_TextMatrix(AxMSFlexGrid2.Row, 7) = "NO", "N", "Y"))
                    cmd.Parameters.AddWithValue("@AutoNo", AxMSFlexGrid2.get_TextMatrix(AxMSFlexGrid2.Row, 8))
                    cn.Open()
                    cmd.ExecuteNonQuery()
                    btnsave_Click(sender, e)
                    cn.Close()
                Else
                    btnsave_Click(sender, e)
                End If
            End If
            If rbsale.Checked = True Then
                If MsgBox("Do You Want To Change ", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                    cn.Close()
                    cmd = New SqlCommand("update trnsale set status =@Status where  autono=@AutoNo ", cn)
                    cmd.Parameters.AddWithValue("@Status", IIf(AxMSFlexGrid2.get_TextMatrix(AxMSFlexGrid2.Row, 7) = "NO", "N", "Y"))
                    cmd.Parameters.AddWithValue("@AutoNo", AxMSFlexGrid2.get_TextMatrix(AxMSFlexGrid2.Row, 8))
                    cn.Open()
                    cmd.ExecuteNonQuery()
                    btnsave_Click(sender, e)
                    cn.Close()
                Else
                    btnsave_Click(sender, e)
                End If
            End If
        End If
    End Sub

    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Unchecking also clears the picker text, so the next search drops the party filter.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            gridpartynm.Enabled = True
            gridpartynm.Focus()
        Else
            gridpartynm.Enabled = False
            gridpartynm.TextBox1.Clear()
        End If
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        frmset(Me)
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub PurchaseSaleStatus_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
End Class
End Namespace
