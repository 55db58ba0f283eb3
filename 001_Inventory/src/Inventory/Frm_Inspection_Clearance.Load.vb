' Drives the inspection clearance form's entry screen: on load it prepares the next entry number
' and IC number, the lookup textboxes and the edit permissions. The shared fields cn, cmd and dr
' are reused by every query, and each helper closes and reopens cn before running its command.
' fillseries must run after the series textbox can be filled, because its second query reads that
' series to find the next IC number. clear re-runs codegenerate and fillseries to return the form
' to insert mode, and UserRights runs last so its button states win.
Imports Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_Inspection_Clearance
    Inherits System.Windows.Forms.Form

    Private Sub Frm_Inspection_Clearance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        chknorej.Checked = False

        ' These helpers run before any query below and before ServerDateTime is read into the date
        ' box.
        condb()
        ServerDate()
        CenterForm(Me)
        codegenerate()
        fillseries()

        mtbicdate.Text = Convert.ToString(ServerDateTime)

        ' Holds the date as first shown; clear resets it the same way after refilling the date.
        OriginalDate = mtbicdate.Text

        Panel1.Visible = True
        Panel2.Visible = False
        lblmode.BackColor = lbltitle.BackColor

        ' Reads a property row into EnggOff; if no row matches, EnggOff keeps whatever value it
        ' already had.
        sql = "Select ProValN FROM MstProperty WHERE ProForm = 'windows' AND ProNm = 'engineering' and ProDsp='LN'"
        cmd = New SqlClient.SqlCommand(sql, cn)
        ' Closing and then opening the connection gives each command an open connection whatever
        ' state the earlier call left it in.
        cn.Close()
        cn.Open()

        dr = cmd.ExecuteReader()

        If dr.Read Then
            ' Convert.ToInt16 rounds the double, so a stored 1.0 gives 1, which the non-admin
            ' branch below treats as unlocking the date and IC number.
            EnggOff = Convert.ToInt16(dr.GetDouble(0))
        End If


        chkdatewise.Checked = True
        dtpickerfrom.Enabled = True
        dtpickerto.Enabled = True
        gridtxtseries.TextBox1.Focus()
        gridtxtseries.TabNm = "TrnInspection"
        gridtxtseries.fieldnm = "ICSeries"

        ' Only series already used in this branch are offered; branchno is joined into the SQL
        ' text.
        gridtxtseries.DbQuery = "Select distinct ICSeries from TrnInspection where branch='" & branchno & "'" & " Order By ICSeries"

        txtmsf.Visible = False

        ' Lists only entries with IsEditDel='C'; the control is shown to admins only, further
        ' down.
        gridtxtentno.DbQuery = "select EntNo from TrnInspection Where IsEditDel='C' order by EntNo"
        gridtxtentno.TabNm = "TrnInspection"
        gridtxtentno.fieldnm = "EntNo"

        Gridtxticby.fieldnm = "empnm"
        Gridtxticby.TabNm = "MstEmp"
        Gridtxticby.DbQuery = "select empnm from MstEmp where status='Y' order by empnm"

        gridtxtirno.fieldnm = "IRSeries"
        gridtxtirno.TabNm = "TrnIntimation"

        ' Offers intimations as series-number text, so IRSeries 'A' with CdIRNo 12 shows as
        ' "A-12". Rows must be dated on or before the IC date, belong to this branch, and not
        ' already be referenced by a 'C' inspection of the branch. The date is formatted into the
        ' query once, here.
        gridtxtirno.DbQuery = "SELECT IRSeries + '-' + (Ltrim(str(CdIRNo))) as CdIRNo,CdIRNo FROM DBO.TrnIntimation WHERE IRDate <= '" & Support.Format(mtbicdate.Text, "dd/mmm/yyyy") & "' AND IsEditDel = 'C'" & " and TrnIntimation.branch='" & branchno & "' " & " AND TrnIntimation.ENTNO NOT IN (SELECT IntimationEntno FROM TrnInspection where Iseditdel='C' and TrnInspection.branch = '" & branchno & "') ORDER BY IRSeries,CdIRNo"

        Gridtxtserchdepartment.TabNm = "MstGen"
        Gridtxtserchdepartment.fieldnm = "name"
        Gridtxtserchdepartment.DbQuery = "select name from mstgen where mstname='DEPARTMENT' and name<>'NONE' order by name"

        Gridtxtsrchpartyname.fieldnm = "LedNme"
        Gridtxtsrchpartyname.TabNm = "MstLedger"
        Gridtxtsrchpartyname.DbQuery = "Select LedNme from MstLedger where approve='1' order by lednme"

        rbsrchicno.Checked = True
        rbascending.Checked = True
        txtsrchserise.Enabled = False
        txtsrchicno.Enabled = False
        Gridtxtserchdepartment.TextBox1.Enabled = False
        Gridtxtsrchpartyname.TextBox1.Enabled = False

        LBMessage.Text = "Please Enter The Inspection Series"
        LBLEFTprint.Visible = False
        flx_Gr()

        ' Non-admins can never type the IC number. EnggOff = 1 still lets them edit the date and
        ' enable the IC box, and every other value locks both.
        If ADminlog = False Then
            txticno.ReadOnly = True

            If EnggOff = 1 Then

                mtbicdate.ReadOnly = False
                DateTimePicker1.Enabled = True
                txticno.Enabled = True

            Else
                mtbicdate.ReadOnly = True
                DateTimePicker1.Enabled = False
                txticno.Enabled = False
            End If
            gridtxtentno.Visible = False
        Else
            txticno.ReadOnly = False
            mtbicdate.ReadOnly = False
            DateTimePicker1.Enabled = True
            txticno.Enabled = True
            gridtxtentno.Visible = True
        End If

        ' Runs after the admin block, so the save and delete button states set there are final.
        UserRights()

    End Sub

    ''' <summary>
    ''' Builds a letter code from the rights, e.g. Add, Edit and Printing set to 1 give "AEP".
    ''' Delete follows Del alone, and save is enabled when either Add or Edit is granted.
    ''' </summary>
    Sub UserRights()

        Get_Right(UserCode, MDIParent1.InspectionClearanceToolStripMenuItem.Tag, branch, 1, URights)
        Dim Str As String = ""
        If URights.Add = 1 Then Str = Str + "A"
        If URights.Edit = 1 Then Str = Str + "E"
        If URights.Del = 1 Then Str = Str + "D"
        If URights.Fshow = 1 Then Str = Str + "F"
        If URights.VEIW = 1 Then Str = Str + "V"
        If URights.Printing = 1 Then Str = Str + "P"

        LblRight.Text = Str

        btndelete1.Enabled = IIf(URights.Del = 0, False, True)

        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
            Exit Sub
        Else
            btnsave1.Enabled = True
        End If

    End Sub

    Private Sub SetTextBox()
        ' Overlays txtmsf on the current MSF cell; cell metrics are divided by 15 to get form
        ' units, so a CellLeft of 1500 places it 100 units from the grid's left edge.
        txtmsf.Left = MSF.Left + (MSF.CellLeft / 15)
        txtmsf.Top = MSF.Top + (MSF.CellTop / 15)
        txtmsf.Height = MSF.CellHeight / 15
        txtmsf.Width = (MSF.CellWidth / 15)
        txtmsf.Visible = True
        txtmsf.Text = MSF.Text
        ' Home then Shift+End are queued before the focus call and select the whole copied cell
        ' text once the box has focus.
        SendKeys.Send("{Home}+{End}")
        txtmsf.Focus()
    End Sub

    Sub codegenerate()

        Try
            ' The branch is the EntNo divided by 1000000, so for branch 3 a top EntNo of 3000041
            ' yields 3000042.
            cmd = New SqlClient.SqlCommand("select top 1 EntNo from TrnInspection where EntNo/1000000=@Branch AND ISEDITDEL='C' order by EntNo desc ", cn)
            cmd.Parameters.AddWithValue("@Branch", Convert.ToString(branch))
            cn.Close()
            cn.Open()
            Dim i As String
            Dim newgen As Integer
            Dim OldCode As String
            ' A missing or NULL result converts to an empty string, which starts the branch's
            ' sequence, e.g. branch 3 gives "3" & "000001" = 3000001.
            i = Convert.ToString(cmd.ExecuteScalar)
            If i = "" Then
                txtentno.Text = Convert.ToString(branch) & "000001"
            Else
                OldCode = i
                newgen = Convert.ToInt32(OldCode) + 1
                txtentno.Text = Convert.ToString(newgen)
            End If
            cn.Close()
        Catch ex As Exception
            ' On any failure txtentno is emptied so an earlier number is not reused.
            txtentno.Text = ""
            MsgBox(ex.Message)
        End Try
        ' Closes the connection on both the success and the error path.
        cn.Close()
    End Sub

    Sub fillseries()
        ' Loads the default inspection series from MstProperty into the series lookup.
        cmd = New SqlClient.SqlCommand("select Provalt from MstProperty where Proform='SERIES' AND ProNm='Inspection_Series'", cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            ' A NULL or a single-space value counts as no default, and the lookup is left empty.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                gridtxtseries.TextBox1.Text = dr.GetString(0)
                gridtxtseries.gridvis()
            Else

                gridtxtseries.TextBox1.Text = ""
                gridtxtseries.gridvis()
            End If
        End If
        cn.Close()


        ' The next IC number is the highest 'C' CdICNo for this series and branch plus one, e.g.
        ' 57 gives 58; no rows give 1. GetInt64 expects a 64-bit column.
        cmd = New SqlClient.SqlCommand("select max(CdICNo) from TrnInspection where ICSeries=@ICSeries AND Branch=@Branch and IsEditDel='C'", cn)
        cmd.Parameters.AddWithValue("@ICSeries", gridtxtseries.TextBox1.Text)
        ' If(branchno, "") still sends a value when branchno is Nothing.
        cmd.Parameters.AddWithValue("@Branch", If(branchno, ""))
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                cdir = dr.GetInt64(0) + 1
                txticno.Text = cdir
            Else
                txticno.Text = 1
            End If
        End If
        cn.Close()
    End Sub

    Public Sub New()
        ' g and v are set before the designer builds the controls; frmset runs after, once they
        ' exist.
        g = 0
        v = 1

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        frmset(Me)
    End Sub

    ''' <summary>
    ''' Resets the form to insert mode with a new entry number, the default series and its next IC
    ''' number, and the server date.
    ''' </summary>
    Sub clear()
        codegenerate()
        fillseries()
        mtbicdate.Text = Convert.ToString(ServerDateTime)

        OriginalDate = mtbicdate.Text
        gridtxtirno.TextBox1.Text = ""
        gridtxtirno.gridvis()
        txtremark.Text = ""
        Gridtxticby.TextBox1.Text = ""
        Gridtxticby.gridvis()
        ' Dropping to one row and back to two clears every grid row after the first and leaves one
        ' empty row.
        MSF.Rows = 1
        MSF.Rows = 2
        gridtxtseries.TextBox1.Focus()
        txtmsf.Text = ""
        txtmsf.Visible = False
        txtmindate.Text = ""
        txttype.Text = ""
        txtdept.Text = ""
        txtreceiveby.Text = ""
        txtparty.Text = ""
        txtbillno.Text = ""
        txtbilldate.Text = ""
        txtchlnno.Text = ""
        txtchlndate.Text = ""
        txtrmks.Text = ""
        gridtxtseries.TextBox1.Enabled = True
        txticno.Enabled = True
        mtbicdate.Enabled = True
        gridtxtirno.TextBox1.Enabled = True
        lblmode.Text = "INSERT MODE"
        LBMessage.Text = "Please Enter The IC Series"
    End Sub

    Private Sub flx_Gr()
        ' A zero width hides the column while keeping its cell values, so hidden columns 1, 3, 5,
        ' 7, 11, 13, 15 and 17 to 21 can still carry data.
        MSF.ColWidth(1) = 0
        MSF.ColWidth(3) = 0
        MSF.ColWidth(5) = 0
        MSF.ColWidth(7) = 0
        MSF.ColWidth(11) = 0
        MSF.ColWidth(13) = 0
        MSF.ColWidth(15) = 0
        MSF.ColWidth(17) = 0
        MSF.ColWidth(18) = 0
        MSF.ColWidth(19) = 0
        MSF.ColWidth(21) = 0
        MSF.ColWidth(20) = 0
    End Sub

    ''' <summary>
    ''' Each panel redraws through GropboxRePaint on its own Paint event.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel10_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel10.Paint
        GropboxRePaint(Panel10)
    End Sub

    Private Sub Panel6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub


    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        ' Places the search panel at the form's top-left corner over the entry panel, empties the
        ' results grid and sets the default date range.
        Panel2.Show()
        DGV.Rows.Clear()
        lbltitle.Text = "Inspection Clearance Search"
        Panel2.Top = 0
        Panel2.Left = 0
        SetFromToDate()
        chknorej.Hide()

        ' While searching, save depends on the Edit right only, not on Add as in UserRights.
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)

    End Sub

    Private Sub btnclose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose1.Click
        ' Closing the search restores the title and checkbox but leaves the save and delete button
        ' states as search set them.
        Panel2.Visible = False
        lbltitle.Text = "Inspection Clearance"
        chknorej.Show()
    End Sub

    Private Sub gridtxtseries_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtseries.TKeyPress
        ' A typed space triggers a queued backspace, which removes the space just entered.
        If Asc(e.KeyChar) = 32 Then
            SendKeys.Send("{backspace}")
        End If

        ' On Enter the IC number is recomputed for the typed series, and focus moves to the IC
        ' number box.
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Please Enter The IC No."

            ' Unlike fillseries, this max counts rows of every IsEditDel state for the series and
            ' branch.
            cmd = New SqlClient.SqlCommand("select max(CdICNo) from TrnInspection where ICSeries=@ICSeries and TrnInspection.branch=@Branch", cn)
            cmd.Parameters.AddWithValue("@ICSeries", gridtxtseries.TextBox1.Text)
            cmd.Parameters.AddWithValue("@Branch", If(branchno, ""))
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                    cdir = dr.GetInt64(0) + 1
                    txticno.Text = cdir
                Else
                    txticno.Text = 1
                End If
            End If
            cn.Close()
            txticno.Focus()
        End If
    End Sub

    Private Sub txticno_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txticno.KeyPress
        ' onlynum filters the key code; Enter then moves on to the IC date.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Please Enter The IC Date"
            mtbicdate.Focus()
        End If
    End Sub
End Class
End Namespace
