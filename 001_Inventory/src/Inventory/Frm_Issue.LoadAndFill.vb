' Sets up and resets the stock issue entry form. On load it reads the engineering and budget
' settings and binds each lookup grid textbox to a table, field and query. It also hides the
' unused columns of the three flex grids and decides which number and date fields can be edited,
' based on the admin flag, the engineering flag and the Date_ActInact property. clear() puts the
' entry fields back into insert mode and applies the same editability rules, then calls
' codegenerate and fillseries in the same order as Load. The SetGridTextBox/SetTextBox helpers
' place an editor control over the current grid cell, and the g and v fields carry state between
' successive calls so the helpers can walk down the rows.
Imports System.Data.SqlClient
Imports ADODB
Namespace Inventory
Partial Public Class Frm_Issue
    Inherits System.Windows.Forms.Form

    Dim tmp As Integer = 0
    Dim tmp1 As Integer = 1
    ''' <summary>
    ''' When g is 1, the SetGridTextBox helpers prefill their editor from row v of MSF1 and move v
    ''' on by one each call. When v reaches MSF1.Rows, they clear the editor and set g back to 0.
    ''' </summary>
    Dim g As Integer = 0
    Dim v As Integer = 1
    Dim totissue As Double = 0.0
    Dim totrate As Double = 0.0

    Dim seri As Integer = 1
    Dim f As Integer = 0
    ''' <summary>
    ''' Path of the INI file that Load reads to decide whether the save-and-print checkbox starts
    ''' checked.
    ''' </summary>
    Dim sPath As String = "C:\Windows\X.ini"
    Dim diff As Double = 0.0
    Dim getissue As Double = 0.0
    Dim getissuestock As Double = 0.0
    Dim last As Double = 0.0
    Dim rtiss As Double = 0.0

    Dim amt As Double = 0.0
    Dim cnt As Integer = 1
    Dim let1 As Double = 0.0
    Dim let2 As Double = 0.0
    Dim Pline As Integer = 0

    Dim adp As New SqlDataAdapter
    Private dset As New DataSet
    Private dsetV As New DataSet
    Private ds As New DataSet
    Private dsetVatDet As New DataSet
    Private dsCname As New DataSet

    Private Rs As New Recordset
    Private RsIss As New Recordset

    ''' <summary>
    ''' Resets every entry field, lookup box and grid to an empty insert-mode state, then generates
    ''' a new code and refills the series list, as Load does.
    ''' </summary>
    Public Sub clear()
        griddepart.TextBox1.Text = ""
        CmbIssHd.SelectedIndex = -1
        griddepart.gridvis()
        gridtxtmachineid.TextBox1.Text = ""
        gridtxtmachineid.gridvis()
        gridtxtitemcode.TextBox1.Text = ""
        gridtxtitemcode.gridvis()
        gridtxtitemname.TextBox1.Text = ""
        gridtxtitemname.gridvis()
        gridtxtcosthead.TextBox1.Text = ""
        gridtxtcosthead.gridvis()
        gridtxtcosthead.Visible = False
        gridtxtitemcode.Visible = False
        gridtxtitemname.Visible = False
        txtmsf1.Text = ""
        txtstock.Text = ""
        txtmsf1.Visible = False
        txtstock.Visible = False
        txtslipno.Text = ""
        ' Setting Rows to 1 first drops every data row and keeps only the fixed header row.
        ' Setting it to 2 then adds back one blank row ready for entry.
        MSF1.Rows = 1
        MSF1.Rows = 2
        MSF2.Rows = 1
        MSF2.Rows = 2
        MSF3.Rows = 1
        MSF3.Rows = 2
        gridtxtissueby.TextBox1.Text = ""
        gridtxtissueby.gridvis()
        gridtxtissueto.TextBox1.Text = ""
        gridtxtissueto.gridvis()
        txtremarks.Text = ""
        lblmode.Text = "INSERT MODE"
        rbdtnitemcode.Checked = True
        gridtxtissueseries.TextBox1.Enabled = True
        txtissueno.Enabled = True


        ' Editability rule, traced. A non-admin with EnggOff 0 and Date_ActInact 0 ends with the
        ' dates disabled and the issue number enabled. With EnggOff 1 and Date_ActInact 1, the
        ' issue number is first disabled and then turned back on, so the property has the last
        ' word here.
        If ADminlog = False Then
            mktissuedt.Enabled = False
            txtissueno.Enabled = False
            dtpickerissuedt.Enabled = False
            If EnggOff = 1 Then
                txtissueno.Enabled = False
            Else
                mktissuedt.Enabled = True
                dtpickerissuedt.Enabled = True
                txtissueno.Enabled = True

            End If
            ' The entry-number lookup is offered to admins only.
            gridtxtentno.Visible = False
            Dim pvalu As Integer
            pvalu = Get_Property("Date_ActInact", "Issue", "0")
            If pvalu = 1 Then
                txtissueno.Enabled = True
                mktissuedt.Enabled = True
                dtpickerissuedt.Enabled = True

            ElseIf pvalu = 0 Then
                mktissuedt.Enabled = False
                dtpickerissuedt.Enabled = False

            End If

        Else
            mktissuedt.Enabled = True
            txtissueno.Enabled = True
            gridtxtentno.Visible = True
            dtpickerissuedt.Enabled = True

        End If

        gridtxtissueseries.TextBox1.Focus()

        ' In insert mode, Save depends only on the Add right. The search button later ties Save to
        ' the Edit right instead.
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)


        MSF2.Visible = False
        griddepart.TextBox1.Enabled = False
        gridtxtmachineid.TextBox1.Enabled = False

        LBLEFTshow.Text = ""

        ' codegenerate runs before fillseries, in the same order Load uses.
        codegenerate()

        fillseries()

    End Sub
    Public Sub AllHide()
        chkSavePrint.Hide()
        txtcode.Hide()
        lblcode.Hide()
        lblprint.Hide()
        cmbprint.Hide()
        cmblifofifo.Hide()
    End Sub
    Public Sub AllShow()
        txtcode.Show()
        chkSavePrint.Show()


        lblcode.Show()
        lblprint.Show()

        cmbprint.Show()
    End Sub
    ''' <summary>
    ''' Load reads the settings first, because the editability block below depends on EnggOff. The
    ''' grid captions are defined before flex hides columns, and user rights are applied near the
    ''' end so they override the earlier button states.
    ''' </summary>
    Private Sub Issueform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reads the engineering on/off flag from the property table. If no row matches, EnggOff
        ' keeps whatever value it already had.
        sql = "Select ProValN FROM MstProperty WHERE ProForm = 'windows' AND ProNm = 'engineering' and ProDsp='LN'"
        cmd = New SqlCommand(sql, cn)
        ' The shared connection is closed before it is opened, because calling Open on a
        ' SqlConnection that is already open throws.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' The stored value is read as a double and narrowed to a 16-bit integer, so a stored
            ' 1.0 becomes the flag value 1.
            EnggOff = Convert.ToInt16(dr.GetDouble(0))
        End If
        Budget001 = Get_Property("ISSUE", "BUDGET", "0")

        Call AllHide()
        Call condb()
        ServerDate()
        panelsearch.Visible = False
        CenterForm(Me)
        lblmode.BackColor = lbltitle.BackColor

        codegenerate()
        fillseries()
        txtissueno.ReadOnly = True

        If ADminlog = False Then
            mktissuedt.Enabled = False
            txtissueno.Enabled = False
            dtpickerissuedt.Enabled = False
            If EnggOff = 1 Then
                txtissueno.Enabled = False
            Else
                mktissuedt.Enabled = True
                dtpickerissuedt.Enabled = True
                txtissueno.Enabled = True

            End If
            gridtxtentno.Visible = False
            Dim pvalu As Integer
            pvalu = Get_Property("Date_ActInact", "Issue", "0")
            If pvalu = 1 Then
                txtissueno.Enabled = True
                mktissuedt.Enabled = True
                dtpickerissuedt.Enabled = True

            ElseIf pvalu = 0 Then
                mktissuedt.Enabled = False
                dtpickerissuedt.Enabled = False

            End If

        Else
            mktissuedt.Enabled = True
            txtissueno.Enabled = True
            gridtxtentno.Visible = True
            dtpickerissuedt.Enabled = True

        End If


        ' Applied after the Date_ActInact block, so engineering mode always locks the issue
        ' number, even for admins and even when the property set it back to enabled.
        If EnggOff = 1 Then
            txtissueno.Enabled = False
        End If

        ' Once the first item row has a value in column 4, the issue date is locked so it cannot
        ' be changed after items are entered.
        If MSF1.Rows > 1 Then
            If MSF1.TextMatrix(1, 4) <> "" Then
                mktissuedt.Enabled = False
            End If
        End If
        chkdatewise.Checked = True
        dtpickerfrom.Enabled = True
        dtpickerto.Enabled = True

        fillcomboprint("Print_Format")


        LBLEFTINFO.Text = ""


        ' In the format string, each "|" separates two columns, and "<" or ">" sets left or right
        ' alignment. flex later hides some of these columns by giving them zero width.
        MSF2.FormatString = ">Sr No    | |>Stock     | |<Issue Stock   | |>Issue      |      |>Issue Rate | |>MIN Date      |" + _
        "AutonoMINL |>MIN No.  | |>Issueable Stock |>Item Code | |>PO No  | |>IssueReturn |>MinEntNo|>POENTNO|>PQTY|>PRATE|>Purchqty"

        gridtxtissueseries.TextBox1.Focus()

        gridtxtissueseries.fieldnm = "Series"
        gridtxtissueseries.TabNm = "TrnIssue"
        gridtxtissueseries.DbQuery = "select distinct Series from TrnIssue order by Series"

        gridtxtentno.DbQuery = "select EntNo from TrnIssue order by EntNo"
        gridtxtentno.TabNm = "TrnIssue"
        gridtxtentno.fieldnm = "EntNo"

        gridsrchitemwise.fieldnm = "ItemNmE"
        gridsrchitemwise.TabNm = "MstItm"
        gridsrchitemwise.DbQuery = " Select distinct dbo.MstItm.ItemNmE FROM dbo.TrnIssueL INNER JOIN dbo.MstItm ON dbo.TrnIssueL.CdItem = dbo.MstItm.CdItem " +
        "WHERE dbo.MstItm.Data = 'ITM' order by dbo.MstItm.ItemNmE"

        griddepart.fieldnm = "Name"
        griddepart.TabNm = "Mstgen"
        griddepart.DbQuery = "select name from Mstgen where Mstname='DEPARTMENT' and name<>'NONE' order by Name"
        gridsrchdepart.fieldnm = "Name"
        gridsrchdepart.TabNm = "Mstgen"
        gridsrchdepart.DbQuery = "select name from Mstgen where Mstname='DEPARTMENT' and name<>'NONE' order by Name"

        Dim issuehead As String
        Dim W As String = Get_Property("Engineering", "WINDOWS", "0")
        issuehead = Get_Property("Issue_Head", "Issue", "0")
        ' The property value is compared with 1. Any other value hides the issue-head combo and
        ' its label.
        If issuehead = 1 Then
            isissuehead = True
        Else
            isissuehead = False
        End If
        If isissuehead = False Then
            CmbIssHd.Visible = False
            lblIssueHead.Visible = False
        End If
        cmbtype.Text = "Department"

        gridtxtmachineid.fieldnm = "EQPNo"
        gridtxtmachineid.TabNm = "TrnEQP"
        ' Lists only open equipment for the current branch (status C and no end date), formatted
        ' as series-docno.
        gridtxtmachineid.DbQuery = "SELECT Series + '-' + LTRIM(STR(DocNo)) AS EQPNo FROM TrnEQP WHERE IsEditDel = 'C' AND Branchno = '" & branchno & "' AND EndDt IS NULL ORDER BY Series, DocNo"

        gridtxtfinishgoodsid.fieldnm = "Series + '-' + LTRIM(STR(CDMINNO))"
        gridtxtfinishgoodsid.TabNm = "TrnMIN"
        gridtxtfinishgoodsid.DbQuery = "SELECT Series + '-' + LTRIM(STR(CDMINNO)) AS FGMNo FROM TrnMIN WHERE IsEditDel = 'C' AND BranchNo = '" & branchno & "' AND DATA = 'FGM' ORDER BY Series, CDMINNO"
        mktissuedt.Text = Convert.ToString(ServerDateTime)

        gridtxtitemcode.Visible = False
        gridtxtitemname.Visible = False
        txtstock.Visible = False
        txtmsf1.Visible = False
        gridtxtcosthead.Visible = False

        gridtxtitemcode.fieldnm = "ItemNo"
        gridtxtitemcode.TabNm = "MstItm"
        ' The LIKE filter is built from the item-code text present at load time, so the prefix is
        ' fixed into the query at this point.
        gridtxtitemcode.DbQuery = "select ItemNo from MstItm where chkActInact=0  and MstItm.Approve='1' and ItemNo like '" & gridtxtitemcode.TextBox1.Text & "%' and dbo.MstItm.Data='ITM' order by ItemNo"
        gridtxtitemname.fieldnm = "ItemNmE"
        gridtxtitemname.TabNm = "MstItm"
        gridtxtitemname.DbQuery = "select ItemNme from MstItm where chkActInact=0  and MstItm.Approve='1' and dbo.MstItm.Data='ITM' order by ItemNme"

        gridtxtcosthead.fieldnm = "Name"
        gridtxtcosthead.TabNm = "Mstgen"
        ' Cost heads whose Det2eng starts with N, in either case, are left out.
        gridtxtcosthead.DbQuery = "select name from Mstgen where Mstname='COST HEAD' and UPPER(LEFT(Det2eng,1)) <> 'N' order by name"

        gridtxtissueby.fieldnm = "empnm"
        gridtxtissueby.TabNm = "MstEmp"
        gridtxtissueby.DbQuery = "select empnm from MstEmp where status= 'Y' order by empnm"

        gridtxtissueto.fieldnm = "empnm"
        gridtxtissueto.TabNm = "MstEmp"
        gridtxtissueto.DbQuery = "select empnm from MstEmp where status='Y' order by empnm"

        rbdtnitemcode.Checked = True
        cmblifofifo.Text = "FIFO"

        rbdtnslipno.Checked = True
        rbascending.Checked = True
        txtsrchseries.Enabled = False
        txtsrchissueno.Enabled = False
        gridsrchdepart.TextBox1.Enabled = False
        gridsrchitemwise.TextBox1.Enabled = False
        txtsrchslipno.Enabled = False

        ' Runs after MSF2's format string has defined its columns, so the column indexes it hides
        ' exist.
        flex()
        LBMessage.Text = "Please Enter The Issue Series"
        MSF2.Visible = False
        MSF3.Visible = False
        LBLEFTshow.Visible = False
        griddepart.TextBox1.Enabled = False
        gridtxtmachineid.TextBox1.Enabled = False
        gridtxtfinishgoodsid.TextBox1.Enabled = False

        lblfinishgoodscode.Visible = False
        gridtxtfinishgoodsid.TextBox1.Visible = False

        ' If the key is missing, the default "False" is used, so the save-and-print checkbox
        ' starts unchecked.
        sValue = INIRead(sPath, "chkPurOrder", "printchk", "False")
        If sValue = True Then
            chkSavePrint.Checked = True
        Else
            chkSavePrint.Checked = False
        End If

        UserRights()
        lbllifofifo.Visible = False
        cmblifofifo.Visible = False
        cmblifofifo.SelectedItem = "FIFO"

        ' The issue-head combo is refilled only after the rights and visibility are set.
        CmbIssHd.Items.Clear()
        Call FillCmbIssHd()
    End Sub
    ''' <summary>
    ''' Fills the issue-head combo with the distinct names from the ISSUE HEAD master, read through
    ''' the dr5 reader that fillreder prepares. If there are no rows, the combo stays empty.
    ''' </summary>
    Sub FillCmbIssHd()
        CmbIssHd.Items.Clear()
        Dim sqlHd As String
        sqlHd = "select distinct(name) from mstgen where mstname='ISSUE HEAD'"
        fillreder(sqlHd, "")
        If dr5.HasRows = True Then
            Do While dr5.Read
                CmbIssHd.Items.Add(dr5("name"))

            Loop
        End If
    End Sub
    ''' <summary>
    ''' Loads the user's rights for the Issue menu entry into URights, shows them as a letter code
    ''' and sets the buttons to match. Example: Add=1, Edit=0, Del=1 and the rest 0 gives "AD", with
    ''' both Save and Delete enabled.
    ''' </summary>
    Sub UserRights()
        Get_Right(UserCode, MDIParent1.IssueToolStripMenuItem1.Tag, branch, 1, URights) ' Call right sub function 
        '----- 1-add,2-edit,3-delete,4-find,5-view,6-print
        Dim rit As String
        rit = ""
        If URights.Add = 1 Then     'add
            rit = rit + "A"
        End If
        If URights.Edit = 1 Then    'Edit
            rit = rit + "E"
        End If
        If URights.Del = 1 Then     'Delete
            rit = rit + "D"
        End If
        If URights.Fshow = 1 Then   'Find
            rit = rit + "F"
        End If
        If URights.VEIW = 1 Then    'VIEW
            rit = rit + "V"
        End If
        If URights.Printing = 1 Then     'Print
            rit = rit + "P"
        End If
        LblRight.Text = rit

        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        ' Save stays enabled when either Add or Edit is granted, because the same button is used
        ' both to insert and to update.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True   'add
        End If

    End Sub

    ''' <summary>
    ''' Places the item-code lookup over the current MSF1 cell. The cell's twip coordinates are
    ''' divided by 15 to get pixels at standard 96 DPI.
    ''' </summary>
    Private Sub SetGridTextBox1()
        gridtxtitemcode.Left = Me.MSF1.Left + (MSF1.CellLeft / 15)
        gridtxtitemcode.Top = Me.MSF1.Top + (MSF1.CellTop / 15)
        gridtxtitemcode.Height = MSF1.CellHeight / 15
        gridtxtitemcode.Width = MSF1.CellWidth / 15
        gridtxtitemcode.Visible = True
        ' Example: g=1, v=2, MSF1.Rows=4, with the current column 2 holding "A1" in row 2. The box
        ' shows "A1" and v becomes 3. A later call with v=4 equals Rows, so the box is emptied and
        ' g returns to 0.
        If g = 1 Then
            If MSF1.Rows <> v Then
                If MSF1.TextMatrix(v, 2) <> "" And MSF1.Col = 2 Then
                    gridtxtitemcode.TextBox1.Text = MSF1.TextMatrix(v, 2)
                    v = v + 1
                ElseIf MSF1.TextMatrix(v, 4) <> "" And MSF1.Col = 4 Then
                    gridtxtitemcode.TextBox1.Text = MSF1.TextMatrix(v, 4)
                    v = v + 1
                Else
                    gridtxtitemcode.TextBox1.Text = ""
                    v = v + 1
                End If
            Else
                gridtxtitemcode.TextBox1.Text = ""
                g = 0
            End If
        Else
            gridtxtitemcode.TextBox1.Text = ""
        End If
        ' Sets the lookup control's own Text to the cell text. This is separate from the inner
        ' TextBox1 that was filled above.
        gridtxtitemcode.Text = MSF1.Text
        ' Home then Shift+End selects the whole text, so typing replaces the old value. Focus
        ' moves to the editor right after.
        SendKeys.Send("{Home}+{End}")
        gridtxtitemcode.Focus()
    End Sub
    ''' <summary>
    ''' Same overlay as SetGridTextBox1, but for the item-name lookup. In walk mode it always
    ''' prefills from column 4.
    ''' </summary>
    Private Sub SetGridTextBox2()
        gridtxtitemname.Left = Me.MSF1.Left + (MSF1.CellLeft / 15)
        gridtxtitemname.Top = Me.MSF1.Top + (MSF1.CellTop / 15)
        gridtxtitemname.Height = MSF1.CellHeight / 15
        gridtxtitemname.Width = MSF1.CellWidth / 15
        gridtxtitemname.Visible = True
        If g = 1 Then
            If MSF1.Rows <> v Then
                If MSF1.TextMatrix(v, 4) <> "" Then
                    gridtxtitemname.TextBox1.Text = MSF1.TextMatrix(v, 4)
                    v = v + 1
                Else
                    gridtxtitemname.TextBox1.Text = ""
                    v = v + 1
                End If
            Else
                gridtxtitemname.TextBox1.Text = ""
                g = 0
            End If
        Else
            gridtxtitemname.TextBox1.Text = ""
        End If
        gridtxtitemname.Text = MSF1.Text
        SendKeys.Send("{Home}+{End}")
        gridtxtitemname.Focus()
    End Sub
    ''' <summary>
    ''' Overlays the plain stock textbox on the current MSF2 cell and copies that cell's text into
    ''' it for editing.
    ''' </summary>
    Private Sub SetTextBox1()
        txtstock.Left = Me.MSF2.Left + (MSF2.CellLeft / 15)
        txtstock.Top = Me.MSF2.Top + (MSF2.CellTop / 15)
        txtstock.Height = MSF2.CellHeight / 15
        txtstock.Width = MSF2.CellWidth / 15
        txtstock.Visible = True
        txtstock.Text = MSF2.Text
        SendKeys.Send("{Home}+{End}")
        txtstock.Focus()
    End Sub
    ''' <summary>
    ''' Overlays the plain textbox on the current MSF1 cell for entering free values.
    ''' </summary>
    Private Sub SetTextBox2()
        txtmsf1.Left = Me.MSF1.Left + (MSF1.CellLeft / 15)
        txtmsf1.Top = Me.MSF1.Top + (MSF1.CellTop / 15)
        txtmsf1.Height = MSF1.CellHeight / 15
        txtmsf1.Width = MSF1.CellWidth / 15
        txtmsf1.Visible = True
        txtmsf1.Text = MSF1.Text
        SendKeys.Send("{Home}+{End}")
        txtmsf1.Focus()
    End Sub
    ''' <summary>
    ''' Cost-head overlay, prefilled from column 13. For the Machine type, it keeps the current
    ''' row's column 13 value instead of clearing the box.
    ''' </summary>
    Private Sub SetGridTextBox3()
        gridtxtcosthead.Left = Me.MSF1.Left + (MSF1.CellLeft / 15)
        gridtxtcosthead.Top = Me.MSF1.Top + (MSF1.CellTop / 15)
        gridtxtcosthead.Height = MSF1.CellHeight / 15
        gridtxtcosthead.Width = MSF1.CellWidth / 15
        gridtxtcosthead.Visible = True
        If g = 1 Then
            If MSF1.Rows <> v Then
                If MSF1.TextMatrix(v, 13) <> "" Then
                    gridtxtcosthead.TextBox1.Text = MSF1.TextMatrix(v, 13)
                    v = v + 1
                Else
                    gridtxtcosthead.TextBox1.Text = ""
                    v = v + 1
                End If
            Else
                ' In walk mode past the last row with type Machine, g is not reset to 0, so walk
                ' mode stays on.
                If cmbtype.Text = "Machine" Then
                    gridtxtcosthead.TextBox1.Text = MSF1.TextMatrix(MSF1.Row, 13)
                Else
                    gridtxtcosthead.TextBox1.Text = ""
                    g = 0
                End If

            End If
        Else
            If cmbtype.Text = "Machine" Then
                gridtxtcosthead.TextBox1.Text = MSF1.TextMatrix(MSF1.Row, 13)
            Else
                gridtxtcosthead.TextBox1.Text = ""
            End If

        End If
        gridtxtcosthead.Text = MSF1.Text
        SendKeys.Send("{Home}+{End}")
        gridtxtcosthead.Focus()
    End Sub
    ''' <summary>
    ''' A column width of 0 hides that column while keeping its data available in TextMatrix. MSF3
    ''' column 10 is the only width set to a visible size, 1000 twips.
    ''' </summary>
    Sub flex()
        MSF1.set_ColWidth(1, 0)
        MSF1.set_ColWidth(3, 0)
        MSF1.set_ColWidth(5, 0)
        MSF1.set_ColWidth(8, 0)
        MSF1.set_ColWidth(10, 0)
        MSF1.set_ColWidth(12, 0)
        MSF1.set_ColWidth(14, 0)
        MSF1.set_ColWidth(16, 0)
        MSF1.set_ColWidth(7, 0)

        MSF2.set_ColWidth(1, 0)
        MSF2.set_ColWidth(3, 0)
        MSF2.set_ColWidth(5, 0)
        MSF2.set_ColWidth(6, 0)
        MSF2.set_ColWidth(7, 0)
        MSF2.set_ColWidth(9, 0)
        MSF2.set_ColWidth(13, 0)

        MSF2.set_ColWidth(14, 0)
        MSF2.set_ColWidth(15, 0)
        MSF2.set_ColWidth(16, 0)
        MSF2.set_ColWidth(18, 0)
        MSF2.set_ColWidth(20, 0)
        MSF2.set_ColWidth(21, 0)

        MSF2.set_ColWidth(22, 0)
        MSF2.set_ColWidth(23, 0)

        MSF3.set_ColWidth(1, 0)
        MSF3.set_ColWidth(2, 0)
        MSF3.set_ColWidth(3, 0)
        MSF3.set_ColWidth(5, 0)
        MSF3.set_ColWidth(7, 0)
        MSF3.set_ColWidth(9, 0)
        MSF3.set_ColWidth(10, 1000)
        MSF3.set_ColWidth(11, 0)
        MSF3.set_ColWidth(13, 0)
        MSF3.set_ColWidth(15, 0)
        MSF3.set_ColWidth(17, 0)
        MSF3.set_ColWidth(18, 0)
    End Sub
    ''' <summary>
    ''' frmset runs after InitializeComponent, so the controls it works on already exist.
    ''' </summary>
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        frmset(Me)
    End Sub
    ''' <summary>
    ''' Sets the print-format combo text from the Issue form property with the given name, in upper
    ''' case. If no row is found, the combo text is left unchanged.
    ''' </summary>
    Sub fillcomboprint(ByVal check As String)
        sql = "select ProValT from MstProperty where ProNm=@ProNm and ProForm='Issue' and ProDsp='FT' "
        cmd = New SqlCommand(sql, cn)
        ' A Nothing argument is sent as an empty string, so the query always gets a parameter
        ' value.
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
    ''' Each panel's Paint handler hands its panel to GropboxRePaint for its custom drawing.
    ''' </summary>
    Private Sub panelmain_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panelmain.Paint
        GropboxRePaint(panelmain)
    End Sub

    ''' <summary>
    ''' Opens the search panel over the whole form, at the top-left corner, and switches Save and
    ''' Delete to the Edit and Delete rights, since search leads to changing existing issues. It
    ''' then sets the date range before the search runs.
    ''' </summary>
    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        panelsearch.Show()
        panelsearch.Top = 0
        panelsearch.Left = 0
        lbltitle.Text = "ISSUE SEARCH FORM"
        SetFromToDate()
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        searching()
    End Sub

    Private Sub Panel8_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub

    Private Sub panelsearch_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panelsearch.Paint
        GropboxRePaint(panelsearch)
    End Sub

    ''' <summary>
    ''' Hides the search panel and puts back the entry form's title. Button states set during search
    ''' stay as they are.
    ''' </summary>
    Private Sub btnclose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose1.Click
        panelsearch.Visible = False
        lbltitle.Text = "ISSUE FORM"
    End Sub


    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel6_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub

End Class
End Namespace
