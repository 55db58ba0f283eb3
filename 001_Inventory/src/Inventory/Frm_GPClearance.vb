' Lists returnable gate passes (gptyp 'R', IsEditDel 'C') in a chosen date range, optionally for
' one party, and lets the user set each one's clearance before saving it. PendGP fills the MSF
' grid from the shared reader dr5, which fillreder loads; the click handler flips column 4 between
' YES and NO; btnsave1_Click reads the grid back row by row. Columns 5 and 6 are hidden but carry
' EntNo and the pending quantity, which the save needs. The grid must therefore be filled by
' PendGP before saving, and its last row is always left blank.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Public Class Frm_GPClearance
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim hfqry As String
    Dim dt, dt1 As String
    Dim Status As String
    Dim URights As URR
    Private Sub Frm_GPClearance_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        ServerDate()
        CenterForm(Me)
        GridColshowornot()
        SetFromToDate()
        dt = VB6.Format(dtpickerfrom.Text, "dd/MMM/yyyy")
        dt1 = VB6.Format(dtpickerto.Text, "dd/MMM/yyyy")
        gridpartynm.fieldnm = "LedNme"
        gridpartynm.TabNm = "MstLedger"
        gridpartynm.DbQuery = "Select LedNme from MstLedger where approve='1' order by LedNme"

        gridtxtclearanceby.DbQuery = "select empnm from MstEmp where Status= 'Y' order by empnm"
        gridtxtclearanceby.TabNm = "MstEmp"
        gridtxtclearanceby.fieldnm = "empnm"
        UserRights()
    End Sub
    ''' <summary>
    ''' Builds a rights string in the order A, E, D, F, V, P, so Add plus View shows "AV". Saving is
    ''' allowed only when Add or Edit is granted.
    ''' </summary>
    Sub UserRights()
        Call Get_Right(UserCode, CLng(MDIParent1.ToolStripMenuItem9.Tag), branch, 1, URights)
        Dim CurrFormRights As String = ""
        If URights.Add = 1 Then CurrFormRights = CurrFormRights & "A"
        If URights.Edit = 1 Then CurrFormRights = CurrFormRights & "E"
        If URights.Del = 1 Then CurrFormRights = CurrFormRights & "D"
        If URights.Fshow = 1 Then CurrFormRights = CurrFormRights & "F"
        If URights.VEIW = 1 Then CurrFormRights = CurrFormRights & "V"
        If URights.Printing = 1 Then CurrFormRights = CurrFormRights & "P"
        LblRight.Text = CurrFormRights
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
        frmset(Me)

    End Sub
    ''' <summary>
    ''' Width 0 hides EntNo and pending quantity from the user while keeping them readable by the
    ''' save loop.
    ''' </summary>
    Sub GridColshowornot()
        MSF.set_ColWidth(5, 0)
        MSF.set_ColWidth(6, 0)
    End Sub
    ''' <summary>
    ''' accountye is split on spaces, and w(0) and w(5) are used as the account year's start and end
    ''' dates. If today falls inside that range, the range runs from the first of the server month
    ''' to today; otherwise it is the whole account year.
    ''' </summary>
    Sub SetFromToDate()
        Dim w() As String
        Dim dt As String = VB6.Format(ServerDateTime, "dd/mm/yyyy")
        w = accountye.Split(" "c)
        If CDate(dt) >= CDate(w(0)) AndAlso CDate(dt) <= CDate(w(5)) Then
            dtpickerfrom.Text = "01/" + sermon + "/" + seryear
            dtpickerto.Text = dt
        Else
            dtpickerfrom.Text = w(0)
            dtpickerto.Text = w(5)
        End If
    End Sub
    ''' <summary>
    ''' Runs on Print, by click or Enter, and rebuilds the grid from scratch each time.
    ''' </summary>
    Sub PendGP()
        Dim orderby As String
        hfqry = ""
        Dim pendingstatus As Object = ""
        Dim gpstatus As Object = ""
        orderby = ""
        dt = VB6.Format(dtpickerfrom.Text, "dd/MMM/yyyy")
        dt1 = VB6.Format(dtpickerto.Text, "dd/MMM/yyyy")
        If gridpartynm.TextBox1.Text.Trim.Length > 0 Then
            hfqry = "AND MstLedger.LedNmE = '" + gridpartynm.TextBox1.Text.Replace("'", "''") + "'"
        End If

        If RbGPNo.Checked Then
            ' Casting GPNo to float sorts numerically, so 10 comes after 9 rather than after 1.
            orderby = " TrnGPR.Series, cast(TrnGPR.GPNo as float) "
        ElseIf RbGPDate.Checked Then
            orderby = " TrnGPR.GPDt "
        End If
        ' The ORDER BY expression is also placed in the select list, because SQL Server requires
        ' ORDER BY items to appear there when DISTINCT is used.
        Dim S As String = "" _
  & "SELECT DISTINCT TrnGPR.Series + '-' + LTRIM(STR(TrnGPR.GPNo)) AS GPNo, TrnGPR.GPDt, " _
  & "MstLedger.LedNmE, TrnGPRL.PndStus, TrnGPR.EntNo, TrnGPRL.Qty - TrnGPRL.RtnQty AS PndQty ," _
  & orderby & "" _
  & "FROM TrnGPR INNER JOIN TrnGPRL ON TrnGPR.EntNo = TrnGPRL.EntNo INNER JOIN " _
  & "MstLedger ON TrnGPR.CdPartyNm = MstLedger.CdLed INNER JOIN MstItm ON TrnGPRL.CdItem = MstItm.CdItem " _
  & "WHERE (TrnGPR.IsEditDel = 'C') " & hfqry & " and gptyp='R' AND " _
  & "(TrnGPR.GPDt BETWEEN CONVERT(DateTime, '" & dt & "', 108) AND CONVERT(DateTime, '" & dt1 & "', 108)) " _
  & "ORDER BY " & orderby & " "

        fillreder(S, "")
        ' Setting Rows to 1 and then 2 clears the grid, leaving the header and one empty row to
        ' fill. After n records Rows is n+2, and the final row stays blank.
        MSF.Rows = 1
        MSF.Rows = 2
        If dr5.HasRows Then
            Do While dr5.Read
                ' Serial numbers start at 1, since Rows is 2 while the first record is written.
                MSF.set_TextMatrix(MSF.Row, 0, CStr(MSF.Rows - 1))
                MSF.set_TextMatrix(MSF.Row, 1, CStr(dr5(0)))
                MSF.set_TextMatrix(MSF.Row, 2, CStr(dr5(1)))
                MSF.set_TextMatrix(MSF.Row, 3, CStr(dr5(2)))
                ' The grid shows the inverse of the line's pending status. NULL or "YES" becomes
                ' NO, and anything else, such as "NO", becomes YES.
                pendingstatus = dr5(3)
                If IsDBNull(pendingstatus) Then
                    gpstatus = "NO"
                Else
                    If pendingstatus = "YES" Then
                        gpstatus = "NO"
                    Else
                        gpstatus = "YES"
                    End If


                End If
                MSF.set_TextMatrix(MSF.Row, 4, CStr(gpstatus))

                MSF.set_TextMatrix(MSF.Row, 5, CStr(dr5(4)))
                MSF.set_TextMatrix(MSF.Row, 6, CStr(dr5(5)))
                ' Colouring is applied only to the clearance cell. The click handler later reads
                ' this colour, not the text, to decide the toggle.
                MSF.Col = 4
                If MSF.Col = 4 Then
                    If MSF.Text = "NO" Then
                        MSF.CellBackColor = Color.FromArgb(192, 192, 255)
                    ElseIf MSF.Text = "YES" Then
                        MSF.CellBackColor = Color.FromArgb(255, 192, 255)
                    End If
                End If
                MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1
            Loop
        Else
            MsgBox("No Record Found !!", MsgBoxStyle.Information, MsgTitle)
            gridpartynm.Focus()
            Exit Sub
        End If
        If Status = "" Or IsDBNull(Status) Then
            sql = "Update TrnPurchaseOrder set Status='N' where Status is null"
            cn1.Execute(sql)
        End If
        gridtxtclearanceby.Focus()
    End Sub

    ''' <summary>
    ''' Toggles clearance on the clicked column 4 cell, but ignores the trailing blank row, whose GP
    ''' number is empty.
    ''' </summary>
    Private Sub MSF_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.ClickEvent
        If MSF.Col = 4 Then
            If MSF.get_TextMatrix(MSF.Row, 1) = "" Then Exit Sub
        End If
        If MSF.Col = 4 Then
            ' The (255,192,255) colour marks YES, so a YES cell becomes NO and any other colour
            ' becomes YES.
            If MSF.CellBackColor = Color.FromArgb(255, 192, 255) Then
                MSF.Text = "NO"
                MSF.CellBackColor = Color.FromArgb(192, 192, 255)
            Else
                MSF.Text = "YES"
                MSF.CellBackColor = Color.FromArgb(255, 192, 255)
            End If
        End If

    End Sub

    Private Sub Frm_POClearance_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel6_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        PendGP()
    End Sub

    ''' <summary>
    ''' Saves clearance for every listed gate pass under one employee and one server timestamp
    ''' shared by all rows.
    ''' </summary>
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        Dim rs As ADODB.Recordset
        Dim empid, entryno As Object
        empid = 0
        entryno = 0
        rs = New ADODB.Recordset
        Dim ClearanceStatus As String
        ClearanceStatus = ""
        Dim clrdt As String = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")
        If gridtxtclearanceby.TextBox1.Text.Trim.Length <= 0 Then
            MsgBox("Please Enter Clearance By Name")
            gridtxtclearanceby.Focus()
            Exit Sub
        End If
        Dim S As String = "select empid, empnm FROM MstEmp WHERE (rtrim(ltrim(empnm)) = '" + gridtxtclearanceby.TextBox1.Text.Trim.Replace("'", "''") + "')"
        fillreder(S, "")
        ' If the name matches no employee, empid stays 0 and is still written as ClrBy.
        If dr5.HasRows Then
            dr5.Read()
            empid = dr5(0)
        End If
        Dim i As Integer
        ' The range stops at Rows-2 so the trailing blank row is skipped. With 3 records, Rows is
        ' 5 and rows 1 to 3 are saved.
        For i = 1 To MSF.Rows - 2

            sql = "SELECT ClrStus, ClrBy, ClrDt" + " FROM TrnGPR" + " WHERE (Series + '-' + RTRIM(LTRIM(STR(GPNo))) = '" & MSF.get_TextMatrix(i, 1) & "')"

            ' The cursor and lock arguments 1 and 3 are ADO's keyset cursor and optimistic lock,
            ' which make the recordset updatable. The update applies to the first TrnGPR row whose
            ' Series-GPNo text matches column 1.
            rs.Open(sql, cn1, 1, 3)

            rs.Fields("ClrStus").Value = IIf(MSF.get_TextMatrix(i, 4) = "NO", "N", "Y")
            rs.Fields("ClrBy").Value = empid
            rs.Fields("ClrDt").Value = clrdt
            rs.Update()
            rs.Close()
            ' A line stays pending only when it is marked NO and still has quantity out. For
            ' example, NO with 2.5 pending writes 'YES', while YES, or NO with 0 pending, writes
            ' 'NO'. Saving an untouched row therefore writes back the status PendGP read.
            If MSF.get_TextMatrix(i, 4) = "NO" And CDbl(MSF.get_TextMatrix(i, 6)) > 0 Then
                ClearanceStatus = "YES"
            Else
                ClearanceStatus = "NO"
            End If
            ' Only the lines of this row's pending quantity, as PendGP listed them, are updated.
            cmd = New SqlCommand("update trngprl set pndstus='" + ClearanceStatus + "' where entno=" + MSF.get_TextMatrix(i, 5) + " and round(Qty - RtnQty, 3) = round(@PndQty, 3)", cn)
            cmd.Parameters.AddWithValue("@PndQty", CDbl(MSF.get_TextMatrix(i, 6)))
            ' Closing before opening makes the command run on a freshly opened connection,
            ' whatever state cn was left in.
            cn.Close()
            cn.Open()
            cmd.ExecuteNonQuery()
            cn.Close()
        Next
        MsgBox("Data Is Updated Sucessfully", MsgBoxStyle.Information, MsgTitle)
        ' After saving, the grid is cleared to its empty two-row state, so a new listing is needed
        ' before the next save.
        MSF.Rows = 1
        MSF.Rows = 2
        gridpartynm.TextBox1.Clear()
        gridpartynm.Focus()
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Pressing Enter moves through party, from date, to date and the Print button, then on to
    ''' clearance-by and Save.
    ''' </summary>
    Private Sub gridpartynm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridpartynm.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            dtpickerfrom.Focus()
        End If
    End Sub

    Private Sub btnprint1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btnprint1.KeyPress
        If Asc(e.KeyChar) = 13 Then

            PendGP()
            gridtxtclearanceby.TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Accepts the clearance-by name only when it exactly matches an active employee (Status 'Y').
    ''' Otherwise focus stays on the name box.
    ''' </summary>
    Private Sub gridtxtclearanceby_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtclearanceby.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            cmd = New SqlCommand("SELECT dbo.MstEmp.empnm FROM MstEmp Where MstEmp.Status='Y' and MstEmp.Empnm = @empnm", cn)
            cmd.Parameters.AddWithValue("@empnm", gridtxtclearanceby.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                btnsave1.Focus()
            Else
                MsgBox("Please Enter The Correct Clearance By", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtclearanceby.TextBox1.Focus()
                cn.Close()
                Exit Sub
            End If
            cn.Close()
        End If
    End Sub

    Private Sub dtpickerfrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpickerfrom.KeyPress
        If Asc(e.KeyChar) = 13 Then
            dtpickerto.Focus()
        End If
    End Sub
    Private Sub dtpickerto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpickerto.KeyPress
        If Asc(e.KeyChar) = 13 Then
            btnprint1.Focus()
        End If
    End Sub

End Class
End Namespace
