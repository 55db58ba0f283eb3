' Sets up the intimation entry form. On load it reads an engineering flag, generates the next
' entry number and IR number, and fills the print format and default series. It then points each
' lookup grid textbox at its table, field and query, and finally applies admin and user-right
' restrictions to the controls. The query methods share the fields cn, cmd, dr and sql, and each
' one closes cn before opening it, so every query starts on a freshly opened connection. clear()
' returns the form to insert mode by calling codegenerate and fillseries again, so both numbers
' are recomputed from the database. Pressing Enter in the series box recomputes the IR number for
' the typed series.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_IR
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shows the search panel pinned to the top-left corner, offset one pixel up and to the left.
    ''' </summary>
    Private Sub btnsearch_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        Panel3.Visible = True
        Panel3.Top = -1
        Panel3.Left = -1
    End Sub

    ''' <summary>
    ''' Hides the print and entry-number controls; gridtxtentno ends up hidden whichever way
    ''' ADminlog is set.
    ''' </summary>
    Public Sub AllHide()
        chksaveprint.Hide()
        lblprint.Hide()
        cmbprint.Hide()
        lblcode.Hide()
        txtentno.Hide()
        If ADminlog = False Then
            gridtxtentno.Visible = False
        Else
            gridtxtentno.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Restores the controls AllHide hides, but the entry-number lookup grid becomes visible only
    ''' when ADminlog is True.
    ''' </summary>
    Public Sub AllShow()

        lblcode.Show()
        txtentno.Show()

        chksaveprint.Show()
        lblprint.Show()
        cmbprint.Show()

        If ADminlog = False Then
            gridtxtentno.Visible = False
        Else

            gridtxtentno.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' The order matters here. EnggOff must be read before the admin block below uses it, and
    ''' UserRights runs last, so its button states override any set earlier in this method.
    ''' </summary>
    Private Sub TrnIR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sql = "Select ProValN FROM MstProperty WHERE ProForm = 'windows' AND ProNm = 'engineering' and ProDsp='LN'"
        cmd = New System.Data.SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read = True Then
            ' ProValN is read as a Double and rounded to Int16, so 1.0 gives 1. If no row matches,
            ' EnggOff keeps whatever value it already had.
            EnggOff = Convert.ToInt16(dr.GetDouble(0))
        End If
        AllHide()
        condb()
        ServerDate()
        CenterForm(Me)
        codegenerate()
        fillcomboprint("Print_Format")
        fillseries()
        Panel1.Visible = True
        Panel3.Visible = False
        lblmode.BackColor = lbltitle.BackColor
        chkdatewise.Checked = True
        dtpickerfrom.Enabled = True
        dtpickerto.Enabled = True
        gridtxtseries.TextBox1.Focus()
        gridtxtseries.TabNm = "TrnIntimation"
        gridtxtseries.fieldnm = "IRSeries"
        gridtxtseries.DbQuery = "Select distinct IRSeries from TrnIntimation where branch='" & SqlLiteralText(branchno) & "' order by IRSeries"
        txtmsf.Visible = False
        mtbirdate.Text = ServerDateTime
        ' Keeps a copy of the starting IR date; clear() resets it the same way.
        OriginalDate = mtbirdate.Text
        LBMessage.Text = "Enter The IR Series"

        gridtxtentno.DbQuery = "select EntNo from TrnIntimation order by EntNo"
        gridtxtentno.TabNm = "TrnIntimation"
        gridtxtentno.fieldnm = "EntNo"

        gridtxtminno.fieldnm = "Series"
        gridtxtminno.TabNm = "TrnMIN"
        ' Offers only MINs dated on or before the IR date that are current ('C') in this branch
        ' and not already used by a current intimation. Each label joins series and number, so
        ' series A with number 7 shows as "A-7". The date and branch are escaped with
        ' SqlLiteralText before being placed inside the quoted literals.
        gridtxtminno.DbQuery = "SELECT Series + '-' + LTRIM(STR(CdMINNo)) AS CdMinNo,CdMinNo FROM dbo.TrnMIN where MINDt <= '" & SqlLiteralText(VB6.Format(mtbirdate.Text, "dd/mmm/yyyy")) & "' and iseditdel='C' and trnmin.Branchno = '" & SqlLiteralText(branchno) & "' AND TRNMIN.ENTNO NOT IN (SELECT MINEntno FROM TRNINTIMATION where Iseditdel='C' and trnintimation.branch = '" & SqlLiteralText(branchno) & "') ORDER BY Series, CdMinNo"

        gridtxtintimation.fieldnm = "empnm"
        gridtxtintimation.TabNm = "MstEmp"
        gridtxtintimation.DbQuery = "select empnm from MstEmp where status='Y' order by empnm"

        Gridtxtserchdepartment.TabNm = "MstGen"
        Gridtxtserchdepartment.fieldnm = "name"
        Gridtxtserchdepartment.DbQuery = "select name from mstgen where mstname='DEPARTMENT' and name<>'NONE' order by name"

        Gridtxtsrchpartyname.fieldnm = "LedNme"
        Gridtxtsrchpartyname.TabNm = "MstLedger"
        Gridtxtsrchpartyname.DbQuery = "Select LedNme from MstLedger  where approve='1' order by LedNmE"
        flx_Gr()
        txtsrchserise.Enabled = False
        txtsrchirno.Enabled = False
        Gridtxtserchdepartment.TextBox1.Enabled = False
        Gridtxtsrchpartyname.TextBox1.Enabled = False
        rbsrchirno.Checked = True


        rbascending.Checked = True

        btnprint1.Enabled = False

        ' Non-admins can never type into the IR number. With EnggOff equal to 1 they may still
        ' change the IR date and the IR number field stays enabled; otherwise both are locked.
        If ADminlog = False Then
            txtirno.ReadOnly = True
            If EnggOff = 1 Then
                mtbirdate.ReadOnly = False
                dtpicker.Enabled = True
                txtirno.Enabled = True
            Else
                mtbirdate.ReadOnly = True
                dtpicker.Enabled = False
                txtirno.Enabled = False
            End If

            gridtxtentno.Visible = False
        Else
            txtirno.ReadOnly = False
            mtbirdate.ReadOnly = False
            dtpicker.Enabled = True
            txtirno.Enabled = True
        End If
        UserRights()
    End Sub
    Public Sub UserRights()

        ' Fills URights with this user's rights for the intimation menu item, identified by that
        ' item's Tag.
        Call Get_Right(UserCode, CLng(MDIParent1.IntimationToolStripMenuItem1.Tag), branch, 1, URights)
        Dim strr As String
        strr = ""
        ' Builds a short code of the granted rights, so Add plus View gives "AV".
        If URights.Add = 1 Then strr &= "A"
        If URights.Edit = 1 Then strr &= "E"
        If URights.Del = 1 Then strr &= "D"
        If URights.Fshow = 1 Then strr &= "F"
        If URights.VEIW = 1 Then strr &= "V"
        If URights.Printing = 1 Then strr &= "P"

        LblRight.Text = strr
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        ' Save stays enabled if the user holds either the Add or the Edit right.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If

    End Sub
    Public Sub codegenerate()
        Try


            ' Matches rows whose EntNo divided by one million equals the branch, so branch 12
            ' matches 12000045. Read Uncommitted lets the lookup read the newest number without
            ' waiting on locks held by other transactions.
            cmd = New System.Data.SqlClient.SqlCommand("Set Transaction Isolation Level Read Uncommitted select top 1 EntNo from TrnIntimation where EntNo/1000000=@Branch order by EntNo desc ", cn)
            cmd.Parameters.AddWithValue("@Branch", Convert.ToString(branch))
            cn.Close()
            cn.Open()
            Dim i As String = Convert.ToString(cmd.ExecuteScalar)
            ' An empty result means the branch has no entries yet, so numbering starts at branch
            ' followed by 000001, giving 12000001 for branch 12.
            If i = "" Then
                txtentno.Text = branch & "000001"
            Else
                ' The next number is the highest plus one, so 12000045 becomes 12000046. Any
                ' exception raised in the Try block is reported, and txtentno is cleared.
                txtentno.Text = Convert.ToString(Convert.ToInt32(i) + 1)
            End If
            cn.Close()
        Catch ex As Exception
            ex.ToString()
            txtentno.Text = ""
            MessageBox.Show(ex.Message)
        End Try
        ' Closing again here ensures the connection is shut even when the Try block threw before
        ' its own Close.
        cn.Close()

    End Sub
    Public Sub fillseries()
        ' The default series comes from MstProperty. A value of a single space or NULL leaves the
        ' series box empty instead.
        cmd = New System.Data.SqlClient.SqlCommand("select Provalt from MstProperty where Proform='SERIES' AND ProNm='Intimation_Series'", cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                gridtxtseries.TextBox1.Text = dr.GetString(0)
                gridtxtseries.gridvis()
            Else
                gridtxtseries.TextBox1.Text = ""
                gridtxtseries.gridvis()
            End If

        End If
        cn.Close()
        ' The next IR number is the highest current ('C') number in this series and branch plus
        ' one, so a maximum of 41 gives 42. With no rows, MAX returns NULL and numbering starts at
        ' 1.
        cmd = New System.Data.SqlClient.SqlCommand("select max(CdIRNo) from TrnIntimation where IRSeries=@IRSeries and Branch=@Branch and iseditdel='C'", cn)
        cmd.Parameters.AddWithValue("@IRSeries", gridtxtseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@Branch", If(branchno, ""))
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then

                cdir = dr.GetInt64(0) + 1
                txtirno.Text = cdir

            Else
                txtirno.Text = 1
            End If

        End If
        cn.Close()
    End Sub
    ''' <summary>
    ''' Returns the form to insert mode. It regenerates the entry and IR numbers, resets the IR
    ''' date, and empties every header field and the item grid.
    ''' </summary>
    Public Sub clear()
        codegenerate()
        fillseries()
        mtbirdate.Text = ServerDateTime
        OriginalDate = mtbirdate.Text
        gridtxtminno.TextBox1.Text = ""
        gridtxtminno.gridvis()
        txtremark.Text = ""
        gridtxtintimation.TextBox1.Text = ""
        gridtxtintimation.gridvis()
        ' Setting Rows to 1 drops every data row, and setting it to 2 then adds back one blank row
        ' for entry.
        MSF.Rows = 1
        MSF.Rows = 2
        gridtxtseries.TextBox1.Focus()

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
        txtirno.Enabled = True
        mtbirdate.Enabled = True
        gridtxtminno.TextBox1.Enabled = True

        btnprint1.Enabled = False

        lblmode.Text = "INSERT MODE"

        gridtxtminno.fieldnm = "Series"
        gridtxtminno.TabNm = "TrnMIN"
        ' The MIN lookup is rebuilt because its date filter depends on the IR date that was just
        ' reset.
        gridtxtminno.DbQuery = "SELECT Series + '-' + LTRIM(STR(CdMINNo)) AS CdMinNo,CdMinNo FROM dbo.TrnMIN where MINDt <= '" & SqlLiteralText(VB6.Format(mtbirdate.Text, "dd/mmm/yyyy")) & "' and iseditdel='C' and trnmin.Branchno = '" & SqlLiteralText(branchno) & "' AND TRNMIN.ENTNO NOT IN (SELECT MINEntno FROM TRNINTIMATION where Iseditdel='C' and trnintimation.branch = '" & SqlLiteralText(branchno) & "') ORDER BY Series, CdMinNo"


    End Sub
    ''' <summary>
    ''' Doubles each single quote so the value stays inside a quoted SQL literal, turning A'B into
    ''' A''B. A Nothing value becomes an empty string.
    ''' </summary>
    Private Shared Function SqlLiteralText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function
    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent so that frmset works on controls that already exist.
        MainMod.frmset(Me)
    End Sub
    Dim dset As New DataSet
    Dim dsetM As New DataSet
    Dim adp As New SqlDataAdapter
    Dim dsCname As New DataSet
    Dim Pline As Integer = 0

    Private Sub SetTextBox()
        ' MSF reports cell positions in twips, and dividing by 15 converts them to pixels at 96
        ' DPI. The result overlays txtmsf exactly on the current grid cell.
        txtmsf.Left = MSF.Left + (MSF.CellLeft / 15)
        txtmsf.Top = MSF.Top + (MSF.CellTop / 15)
        txtmsf.Height = MSF.CellHeight / 15
        txtmsf.Width = MSF.CellWidth / 15
        txtmsf.Visible = True
        txtmsf.Text = MSF.Text


        ' Home followed by Shift+End selects the whole copied cell text, so typing replaces it.
        SendKeys.Send("{Home}+{End}")
        txtmsf.Focus()
    End Sub
    Private Sub flx_Gr()

        ' Zero width hides columns 1 through 15 by odd index, plus 16 to 18, while their values
        ' stay available in the grid.
        MSF.ColWidth(1) = 0
        MSF.ColWidth(3) = 0
        MSF.ColWidth(5) = 0
        MSF.ColWidth(7) = 0
        MSF.ColWidth(9) = 0
        MSF.ColWidth(11) = 0
        MSF.ColWidth(13) = 0
        MSF.ColWidth(15) = 0
        MSF.ColWidth(16) = 0
        MSF.ColWidth(17) = 0
        MSF.ColWidth(18) = 0

    End Sub
    Public Sub fillcomboprint(ByVal check As String)

        ' Reads the stored print format named by check for the intimation form and shows it in
        ' upper case.
        sql = "select ProValT from MstProperty where ProNm=@ProNm and ProForm='INTIMATION' and ProDsp='FT' "
        cmd = New System.Data.SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ProNm", If(check, ""))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            cmbprint.Text = dr.GetString(0).ToUpper
        End If
        cn.Close()

    End Sub


    ''' <summary>
    ''' Each panel's Paint handler redraws its group-box style border through GropboxRePaint.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)

    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub
    Private Sub Panel8_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub
    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub
    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub
    Private Sub Panel10_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel10.Paint
        GropboxRePaint(Panel10)
    End Sub

    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        Panel3.Show()

        DGV.Rows.Clear()
        lbltitle.Text = "Intimation Search"
        Panel3.Left = 0
        Panel3.Top = 0

        SetFromToDate()

        ' While searching, Save depends only on the Edit right, unlike UserRights, which also
        ' accepts the Add right.
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)


    End Sub


    Private Sub dtpicker_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpicker.GotFocus
        ' Entering the picker copies its date into the masked IR date box.
        mtbirdate.Text = dtpicker.Text
    End Sub

    Private Sub gridtxtseries_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtseries.TKeyPress
        ' Keys.Space and Keys.Enter share codes 32 and 13 with those characters. The queued
        ' backspace runs after the space is inserted, which removes it, so series values contain
        ' no spaces.
        If Asc(e.KeyChar) = Keys.Space Then
            SendKeys.Send("{backspace}")
        End If
        If Asc(e.KeyChar) = Keys.Enter Then
            LBMessage.Text = "Enter The IR No."
            ' This query differs from the one in fillseries because it counts rows of every iseditdel
            ' state.
            cmd = New System.Data.SqlClient.SqlCommand("select max(CdIRNo) from TrnIntimation where IRSeries=@IRSeries and branch=@Branch", cn)
            cmd.Parameters.AddWithValue("@IRSeries", gridtxtseries.TextBox1.Text)
            cmd.Parameters.AddWithValue("@Branch", If(branchno, ""))

            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = True Then
                ' Same NULL and single-space handling as fillseries: no matching rows makes the IR
                ' number 1.
                If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then

                    cdir = dr.GetInt64(0) + 1
                    txtirno.Text = cdir

                Else
                    txtirno.Text = 1
                End If

            End If
            cn.Close()
            txtirno.Focus()

        End If

    End Sub


End Class

End Namespace
