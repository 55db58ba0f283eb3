' Lists purchase orders with pending lines for a date range and branch, lets the user mark each
' one cleared or not, and saves that choice with the clearance person and server time. Load sets
' up the date range, the lookups and the rights; the show button fills the grid through PendingPO;
' Enter in the clearance-by box checks the employee; save writes each row back by the AutoNo kept
' in hidden column 5. PendingPO and the Enter handler share cmd, dr and the connection cn, and
' each closes it before reopening.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Public Class Frm_POClearance

    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    ''' <summary>
    ''' hfqry holds the optional party filter clause, dt and dt1 the formatted range bounds, and
    ''' Status is set to empty when a listed order had no status.
    ''' </summary>
    Dim hfqry, dt, dt1, Status As String
    Dim URights As Module1.URR

    ''' <summary>
    ''' condb must run before any query, and SetFromToDate must run before the pickers are read into
    ''' dt and dt1. PendingPO reformats both dates, so it sees any range the user changes later.
    ''' </summary>
    Private Sub Frm_POClearance_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call condb()
        Call ServerDate()
        Call CenterForm(Me)
        Call GridColshowornot()
        Call SetFromToDate()

        dt = VB6.Format(dtpickerfrom.Text, "dd/MMM/yyyy")
        dt1 = VB6.Format(dtpickerto.Text, "dd/MMM/yyyy")

        gridpartynm.fieldnm = "LedNme"
        gridpartynm.TabNm = "MstLedger"
        ' The party lookup offers only approved ledgers.
        gridpartynm.DbQuery = "Select LedNme from MstLedger where approve='1' order by LedNme"

        ' Only active employees are offered, the same condition the Enter check on this box uses.
        gridtxtclearanceby.DbQuery = "select empnm from MstEmp where Status= 'Y' order by empnm"
        gridtxtclearanceby.TabNm = "MstEmp"
        gridtxtclearanceby.fieldnm = "empnm"
        Call UserRights()
    End Sub
    ''' <summary>
    ''' Builds a letter code from the rights, so Add and View alone give "AV". Save stays enabled
    ''' when either Add or Edit is granted, and View alone disables it.
    ''' </summary>
    Public Sub UserRights()
        Call Get_Right(UserCode, MDIParent1.POCleranceToolStripMenuItem.Tag, branch, 1, URights)

        Dim R As String = ""
        If URights.Add = 1 Then
            R += "A"
        End If
        If URights.Edit = 1 Then
            R += "E"
        End If
        If URights.Del = 1 Then
            R += "D"
        End If
        If URights.Fshow = 1 Then
            R += "F"
        End If
        If URights.VEIW = 1 Then
            R += "V"
        End If
        If URights.Printing = 1 Then
            R += "P"
        End If
        LblRight.Text = R
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If
    End Sub
    Public Sub New()
        InitializeComponent()
        ' frmset runs after InitializeComponent so the controls it styles already exist.
        frmset(Me)
    End Sub
    Sub GridColshowornot()
        ' Column 5 is hidden but still holds each order's AutoNo, which save uses to find the
        ' record.
        Me.MSF.ColWidth(5) = 0
        Me.MSF.ColWidth(6) = 0
    End Sub


    ''' <summary>
    ''' Elements 0 and 5 of the space-split accountye are used as the range bounds. If the server
    ''' date falls outside them, the whole range is shown; otherwise the range runs from the first
    ''' of the current month to today.
    ''' </summary>
    Sub SetFromToDate()
        Dim Currdate As String
        Currdate = VB6.Format(ServerDateTime, "dd/mm/yyyy")
        Dim strArray() As String = accountye.Split(New Char() {" "})
        If CDate(Currdate) < CDate(strArray(0)) OrElse CDate(Currdate) > CDate(strArray(5)) Then
            dtpickerfrom.Text = strArray(0)
            dtpickerto.Text = strArray(5)
        Else
            dtpickerfrom.Text = "01/" & sermon & "/" & seryear
            dtpickerto.Text = Currdate
        End If
    End Sub
    Sub PendingPO()
        dt = VB6.Format(dtpickerfrom.Text, "dd/MMM/yyyy")
        dt1 = VB6.Format(dtpickerto.Text, "dd/MMM/yyyy")

        If gridpartynm.TextBox1.Text = "" Then
            hfqry = ""
        Else
            ' The clause is added only when a party is typed; the parameter is still supplied but
            ' goes unused without it.
            hfqry = "AND MstLedger.LedNmE = @PartyNm"
        End If

        ' The join to TrnPOL yields one row per pending line, and DISTINCT collapses them to one
        ' row per order.
        sql = "SELECT DISTINCT dbo.TrnPurchaseOrder.Series, dbo.TrnPurchaseOrder.CdPoNo, TrnPurchaseOrder.PODate, MstLedger.LedNmE," & _
              "TrnPurchaseOrder.Status,TrnPurchaseOrder.AutoNo FROM dbo.TrnPurchaseOrder INNER JOIN dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed " & _
              "INNER JOIN dbo.TrnPOL ON dbo.TrnPurchaseOrder.EntNo = dbo.TrnPOL.EntNo where TrnPurchaseOrder.PODate >= CONVERT(DateTime, '" & dt & "', 108) AND " & _
              "TrnPurchaseOrder.PODate <= CONVERT(DateTime, '" & dt1 & "', 108) AND TrnPurchaseOrder.IsEditDel = 'C'  and dbo.TrnPOL.PendMIN1 > '0' And BranchNo='" & branchno.ToString & "' " & hfqry
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@PartyNm", gridpartynm.TextBox1.Text)
        cn.Close()
        cn.Open()

        dr = cmd.ExecuteReader()

        Dim i As Integer = 0
        ' Resetting to one row clears old results, then one empty row is added for the first
        ' record. Each read fills the current row and appends another, so the grid always ends
        ' with one blank row.
        MSF.Rows = 1
        MSF.Rows = 2
        While dr.Read
            MSF.TextMatrix(MSF.Row, 0) = (MSF.Row)
            ' The PO number shown is the series text followed by the number, so series "PO" and
            ' number 15 show as "PO15".
            MSF.TextMatrix(MSF.Row, 1) = dr.GetString(0).ToString & dr.GetInt64(1).ToString
            MSF.TextMatrix(MSF.Row, 2) = dr.GetDateTime(2).Date
            MSF.TextMatrix(MSF.Row, 3) = dr.GetString(3).ToString
            ' A blank or null status counts as not cleared and sets Status to empty, which
            ' triggers the update after the loop.
            If Convert.ToString(dr.GetValue(4)) = " " Or IsDBNull(dr.GetValue(4)) Then
                MSF.TextMatrix(MSF.Row, 4) = "NO"
                Status = ""
            ElseIf dr.GetString(4) = "N" Then
                MSF.TextMatrix(MSF.Row, 4) = "NO"
            Else
                MSF.TextMatrix(MSF.Row, 4) = "YES"
            End If
            MSF.TextMatrix(MSF.Row, 5) = dr.GetInt64(5).ToString

            ' Column 4's colour records the state, light blue for NO and pink for YES, and the
            ' click handler reads this colour.
            If Convert.ToString(dr.GetValue(4)) = " " Or IsDBNull(dr.GetValue(4)) Then
                MSF.Col = 4
                MSF.CellBackColor = Color.FromArgb(192, 192, 255)
            ElseIf dr.GetString(4) = "N" Then
                MSF.Col = 4
                MSF.CellBackColor = Color.FromArgb(192, 192, 255)
        else
                MSF.Col = 4
                MSF.CellBackColor = Color.FromArgb(255, 192, 255)
        end if

            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
            i = i + 1
        End While
        cn.Close()
        ' Once the reader is closed, every order in the table with a null Status is set to 'N'
        ' through cn1, not only the listed ones.
        If Status = "" Or IsDBNull(Status) Then
            sql = "Update TrnPurchaseOrder set Status='N' where Status is null"
            cn1.Execute(sql)
        End If
        If i = 0 Then
            MsgBox("No Record Found !!", MsgBoxStyle.Information, MsgTitle)
            dtpickerfrom.Focus()
        Else
        End If
    End Sub

    Private Sub MSF_ClickEvent(sender As Object, e As System.EventArgs) Handles MSF.ClickEvent

        ' The toggle tests the cell colour rather than the text: a pink cell becomes NO and light
        ' blue, any other becomes YES and pink. Save reads only the text.
        If MSF.Col = 4 Then
            If MSF.CellBackColor = Color.FromArgb(255, 192, 255) Then
                MSF.Text = "NO"
                MSF.CellBackColor = Color.FromArgb(192, 192, 255)
            Else
                MSF.Text = "YES"
                MSF.CellBackColor = Color.FromArgb(255, 192, 255)
            End If
        End If
    End Sub


    Private Sub Frm_POClearance_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel6_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub

    Private Sub Panel5_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel4_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    ''' <summary>
    ''' Fills the pending list, then moves focus to the clearance-by box.
    ''' </summary>
    Private Sub btnprint1_Click(sender As System.Object, e As System.EventArgs) Handles btnprint1.Click
        Call PendingPO()
        gridtxtclearanceby.TextBox1.Focus()
    End Sub

    Private Sub btnsave1_Click(sender As System.Object, e As System.EventArgs) Handles btnsave1.Click
        Dim i As Integer
        Dim rs As New ADODB.Recordset
        Dim strCurrentDateTime As String = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")
        ' Only checks that a name is entered; the match against active employees happens in the
        ' Enter handler below.
        If gridtxtclearanceby.TextBox1.Text.Trim = "" Then
            MsgBox("Please Enter Clearance By.", MsgBoxStyle.Information)
            gridtxtclearanceby.TextBox1.Focus()
        Else
            ' Skips header row 0 and the trailing blank row; three orders leave Rows at 5, so i
            ' runs 1 to 3. With no rows the loop does nothing, but the success message still
            ' shows.
            For i = 1 To MSF.Rows - 2
                sql = "Select Status,ClearanceBy,ClearanceDate from TrnPurchaseOrder where Autono='" & MSF.TextMatrix(i, 5) & "'"
                ' Each row opens its own recordset keyed on AutoNo, writes YES/NO as Y/N with the
                ' same clearance person and timestamp, then closes it.
                rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                rs.Fields("Status").Value = IIf(MSF.TextMatrix(i, 4) = "NO", "N", "Y")
                rs.Fields("ClearanceBy").Value = gridtxtclearanceby.TextBox1.Text
                rs.Fields("ClearanceDate").Value = strCurrentDateTime
                rs.Update()
                rs.Close()
            Next
            MsgBox("Data Is Updated Sucessfully", MsgBoxStyle.Information, MsgTitle)
            btnexit1.Focus()
        End If
    End Sub

    Private Sub btnexit1_Click(sender As System.Object, e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
    Private Sub gridpartynm_TKeyPress(sender As System.Object, e As KeyPressEventArgs) Handles gridpartynm.TKeyPress
        ' Enter in the party box moves focus to the show button.
        If Asc(e.KeyChar) = 13 Then
            btnprint1.Focus()
        Else
        End If
    End Sub
    Private Sub btnprint1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btnprint1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            Call PendingPO()
            gridtxtclearanceby.TextBox1.Focus()
        End If
    End Sub

    Private Sub gridtxtclearanceby_TKeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtclearanceby.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Requires an exact name match against active employees; a match sends focus to save,
            ' otherwise the user is asked again.
            cmd = New SqlCommand("SELECT dbo.MstEmp.empnm FROM MstEmp Where MstEmp.Status='Y' and MstEmp.Empnm = @EmpNm", cn)
            cmd.Parameters.AddWithValue("@EmpNm", gridtxtclearanceby.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                btnsave1.Focus()
        Else
            MsgBox("Please Enter The Correct Clearance By", MsgBoxStyle.OkOnly, MsgTitle)
            gridtxtclearanceby.TextBox1.Focus()
        End If
            cn.Close()
        Else
        End If
    End Sub
End Class
End Namespace
