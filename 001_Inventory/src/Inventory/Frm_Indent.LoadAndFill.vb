' Sets up the indent entry form, which doubles as the indent approval form: on load it reads
' switches from the MstProperty table and from a local INI file, then decides which mode the form
' opens in. The load handler prepares the lookup queries for the grid text boxes, fills the
' series, print format and indent head lists, and sets the dates from the server time. The mode
' decision changes captions, button states and the employee lookup query. The helpers share the
' connection cn and the module-level readers and commands, so each one closes or reopens cn around
' its own query.
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic
Namespace Inventory
Partial Public Class Frm_Indent
    Inherits System.Windows.Forms.Form

    Dim g As Integer = 0
    Dim v As Integer = 1
    Dim curstocku As Double = 0
    Dim currstock1u As Double = 0
    Dim finalu As Double = 0
    Dim qty As Double = 0
    Dim custock As Double = 0
    Dim ntv As Integer = 1
    Dim EmpInUser As Boolean = False
    ''' <summary>
    ''' INI file read by every INIRead call in this form, for the item code choice and the default
    ''' indent type.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim dset As New DataSet
    Dim dsetM As New DataSet
    Dim ds As New DataSet
    Dim dsCname As New DataSet
    Dim dsRate As New DataSet
    Dim adp As New SqlClient.SqlDataAdapter
    Dim Pline As Integer = 0

    ''' <summary>
    ''' True only when the Indent_Head property is 1; this decides whether the indent head label and
    ''' combo are shown.
    ''' </summary>
    Dim IsIndentHead As Boolean = False

    Public Sub New()
        InitializeComponent()
        MainMod.frmset(Me)
    End Sub

    Private Sub TrnIndent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
         Dim iPro As Integer


        ' ProValN is read with GetDouble and then cut to Int16, so the column must hold a floating
        ' value; when no row matches, EnggOff keeps its earlier value.
        sql = "Select ProValN FROM MstProperty WHERE ProForm = 'windows' AND ProNm = 'engineering' and ProDsp='LN'"

        CMD = New SqlClient.SqlCommand(sql, cn)

        ' Calling Open on a connection that is already open throws, while Close on a closed one
        ' does nothing, so the connection is closed first to make Open always succeed.
        cn.Close()
        cn.Open()
        dr = CMD.ExecuteReader()

        If dr.Read Then
            EnggOff = Convert.ToInt16(dr.GetDouble(0))
        End If
        Budget001 = Get_Property("INDENT", "BUDGET", "0")
        Call AllHide()
        lblitemnm.Hide()
        condb()
        Panel1.Visible = True
        Panel2.Visible = False
        Call CenterForm(Me)
        ServerDate()
        Call codegenerate()
        iPro = 1
        Call fillcomboprint("Print_Format")
        fillseries()
        incrindentno()
        lblmode.BackColor = lbltitle.BackColor
        chkdatewise.Checked = True
        dtpickerto.Enabled = True
        dtprickerfrom.Enabled = True
        gridtxtdepartment.TextBox1.Focus()
        cmbindenttype.Text = "P.O."
        gridtxtdepartment.TabNm = "MstGen"
        gridtxtdepartment.fieldnm = "name"
        gridtxtdepartment.DbQuery = "select DISTINCT name from mstgen where mstname='DEPARTMENT' and name<>'NONE' order by name"
        gridtxtdepartment.CheckValue = True
        gridtxtentno.DbQuery = "select EntNo from TrnIndent order by EntNo"
        gridtxtentno.TabNm = "TrnIndent"
        gridtxtentno.fieldnm = "EntNo"
        gridtxtentno.CheckValue = True
        ' The department text is doubled on single quotes, so O'Neil becomes O''Neil inside the
        ' literal; the value is taken now, at load time, so the query holds whatever department
        ' text exists at this moment.
        griditemcode.DbQuery = "SELECT DISTINCT MstItm.ItemNo FROM MstItm INNER JOIN MstGen ON MstItm.DeptCd = MstGen.MstID WHERE MstItm.ChkActInact=0 and MstItm.Approve='1' and MstGen.Name = '" & gridtxtdepartment.TextBox1.Text.Replace("'", "''") & "' AND MstGen.MstName = 'DEPARTMENT' AND  MstItm.ItemNo<>'' order by MstItm.ItemNo"
        griditemcode.TabNm = "MstItm"
        griditemcode.fieldnm = "ItemNo"
        griditemcode.CheckValue = True
        griditemname.DbQuery = "SELECT DISTINCT MstItm.ItemNmE FROM MstItm INNER JOIN MstGen ON MstItm.DeptCd = MstGen.MstID WHERE MstItm.ChkActInact=0 and MstItm.Approve='1' and ((MstGen.Name = '" & gridtxtdepartment.TextBox1.Text.Replace("'", "''") & "' AND MstGen.MstName = 'DEPARTMENT') or MstItm.ChkAllDept='1')  order by MstItm.ItemNmE"
        griditemname.TabNm = "MstItm"
        griditemname.fieldnm = "ItemNme"
        griditemname.CheckValue = True
        Dim str As String = Get_Property("AllDeptItem", "indent", "0")
        ' The string is compared as a number, so "1" and "1.0" both switch the item lookups to
        ' every active, approved item regardless of department.
        If str = 1 Then
            griditemcode.DbQuery = "SELECT DISTINCT MstItm.ItemNo  FROM MstItm where ChkActInact=0  and MstItm.Approve='1'  AND  MstItm.ItemNo<>'' "
            griditemname.DbQuery = "SELECT DISTINCT MstItm.ItemNmE FROM MstItm where ChkActInact=0  and MstItm.Approve='1'"
        End If

        Gridtxtserchdepartment.TabNm = "MstGen"
        Gridtxtserchdepartment.fieldnm = "name"
        Gridtxtserchdepartment.DbQuery = "select DISTINCT name from mstgen where mstname='DEPARTMENT' and name<>'NONE' order by name"
        Gridtxtserchdepartment.CheckValue = True
        gridtxtseries.fieldnm = "Series"
        gridtxtseries.TabNm = "TrnIndent"
        gridtxtseries.DbQuery = "select distinct series from TrnIndent where trnindent.branchno='" & branchno & "' order by series"
        gridtxtindentby.TabNm = "MstEmp"
        gridtxtindentby.fieldnm = "empnm"
        ' At this point lbltitle still holds its design-time text, since the mode is decided
        ' further down; the query is set again after the mode is known.
        If lbltitle.Text = "Approve Indent" Then
            gridtxtindentby.DbQuery = "select empnm from MstEmp where status= 'Y' order by EmpNm"
        Else
            gridtxtindentby.DbQuery = "SELECT dbo.MstEmp.empnm FROM dbo.MstGen INNER JOIN dbo.MstEmp ON dbo.MstGen.MstID = dbo.MstEmp.depid WHERE MstEmp.Status='Y' and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.MstGen.Name = '" + gridtxtdepartment.TextBox1.Text.Replace("'", "''") + "' order by dbo.MstEmp.empnm"
            gridtxtindentby.CheckValue = True
        End If
        rbitemname.Checked = True
        sql = "select ProValN from MstProperty where ProNm='ApproveIndentOFF' and ProForm='INDENT' and ProDsp='LN'"


        cmd1 = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd1.ExecuteReader()

        If dr.Read Then
            ' When appindoff is 1, approval is switched off and the form always opens as plain
            ' indent entry, whatever flagapproveindent says.
            appindoff = Convert.ToInt16(dr.GetDouble(0))
        End If
        cn.Close()
        sValue = INIRead(sPath, "Item_Code", "ItemCode", "False")
        ' The INI text is converted to Boolean, so "True" selects search by item code; the default
        ' "False" leaves the item name option selected.
        If sValue Then
            rbitemcode.Checked = True
        Else
            rbitemcode.Checked = False
        End If

        If appindoff = 1 Then
            cmbrecords.Text = "All"
            btnsave1.Enabled = True
            btnclose1.Enabled = True
            lbltitle.Text = "Indent"
            lblindentby.Text = "Indent By"
            Me.Text = "Frm_Indent"
            btndelete1.Text = "Delete"
            sValue = INIRead(sPath, "Indent_Type", "Type", "")
            If sValue = "P.O." Then
                cmbindenttype.Text = "P.O."
            Else
                cmbindenttype.Text = sValue
            End If
            UserRights()

        Else
            ' Approval mode lists only pending indents, places Panel2 at the top-left corner over
            ' the form and runs searching() straight away, so the list is filled before the user
            ' acts.
            If flagapproveindent = 1 Then
                btnsave1.Enabled = False
                cmbrecords.Text = "Pending"
                Panel2.Top = -1
                Panel2.Left = -1
                Panel2.Show()
                SetFromToDate()
                lbltitle.Text = "Approve Indent"
                lblindentby.Text = "Approve Indent By"
                Me.Text = "Frm_Approve_Indent"
                lblapproveddt.Visible = True
                dtpickerapproveddt.Visible = True
                btndelete1.Text = "Cancel"
                chkDeleteRow.SendToBack()
                chkdatewise.Checked = False
                searching()
                ' Only an admin may edit the indent number or date while approving.
                If Not ADminlog Then
                    txtindentno.ReadOnly = True
                    dtpicker.Enabled = False
                    txtindentno.Enabled = False
                Else
                    txtindentno.ReadOnly = False
                    dtpicker.Enabled = True
                    txtindentno.Enabled = True
                End If
                sValue = INIRead(sPath, "Indent_Type", "Type", "")
                If sValue = "Direct" Then
                    cmbindenttype.Text = "Direct"
                Else
                    cmbindenttype.Text = sValue
                End If

                UserRights1()
            Else
                lblapproveddt.Visible = False
                dtpickerapproveddt.Visible = False
                cmbrecords.Text = "All"
                btnsave1.Enabled = True
                btnclose1.Enabled = True
                lbltitle.Text = "Indent"
                lblindentby.Text = "Indent By"
                Me.Text = "Frm_Indent"
                btndelete1.Text = "Delete"
                sValue = INIRead(sPath, "Indent_Type", "Type", "")
                If sValue = "P.O." Then
                    cmbindenttype.Text = "P.O."
                Else
                    cmbindenttype.Text = sValue
                End If
                UserRights()

            End If
        End If

        ' Runs after the mode is set, so in approval mode the indent-by lookup offers every active
        ' employee instead of only those in the entered department.
        If lbltitle.Text = "Approve Indent" Then
            gridtxtindentby.DbQuery = "select empnm from MstEmp where status= 'Y' order by EmpNm"
        End If

        IsIndentHead = IIf(Get_Property("Indent_Head", "Indent", "0") = 1, True, False)

        If IsIndentHead Then
            lblIndentHead.Visible = True
            cmbIndentHead.Visible = True
        Else
            lblIndentHead.Visible = False
            cmbIndentHead.Visible = False
        End If

        ' The combo is filled even when it is hidden, so it is ready if the property is switched
        ' on.
        fillCmbIndentHead()


        flx_Gr()
        griditemcode.Visible = False
        griditemname.Visible = False
        txtmsfindent.Visible = False
        dtpmsf.Visible = False

        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Gridtxtserchdepartment.TextBox1.Enabled = False
        txtserchindentno.Enabled = False
        txtsrchserise.Enabled = False
        ' OriginalDate keeps the server date as displayed, captured right after dtpicker is set.
        dtpicker.Value = CDate(ServerDateTime)
        OriginalDate = dtpicker.Text
        If lbltitle.Text = "Indent" Then
            dtpickerapproveddt.Text = vbNullString 'Approved Date and Indent Date must be differ
        Else
            dtpickerapproveddt.Value = CDate(ServerDateTime)
        End If
        dtpmsf.Value = CDate(ServerDateTime)
        ' Runs after every mode branch, so the indent type always ends as P.O. when loading
        ' finishes, whatever value the INI file supplied earlier.
        cmbindenttype.Text = "P.O."
        cmbindenttype.Enabled = True
        If Not ADminlog Then
            txtindentno.ReadOnly = True
        Else
            txtindentno.ReadOnly = False
        End If

    End Sub

    Public Sub fillCmbIndentHead()

        ' Reads its rows from dr5, which must hold this query's result once fillreder returns.
        Dim strSql As String = "select distinct(name) from mstgen where mstname='GRN Head' and name is not null order by name"
        fillreder(strSql, "")
        ' With Sorted on, the combo orders the names itself. Names are appended without clearing,
        ' so each call adds the full list again.
        cmbIndentHead.Sorted = True

        If dr5.HasRows Then
            Do While dr5.Read

                cmbIndentHead.Items.Add(dr5.Item("name"))

            Loop
        End If


    End Sub
    ''' <summary>
    ''' Hides the admin and extra controls; the entry number lookup stays hidden even for an admin,
    ''' while AllShow reveals it only for an admin.
    ''' </summary>
    Public Sub AllHide()
        LBLEFTheadname.Hide()
        Panel6.Hide()
        lblcode.Hide()
        txtcodeno.Hide()
        gridtxtentno.Hide()
        rbitemcode.Hide()
        rbitemname.Hide()
        chksaveprint.Hide()
        chkcloseindent.Hide()
        lblapproveddt.Hide()
        dtpickerapproveddt.Hide()
        lblprint.Hide()
        cmbprint.Hide()
        lblhead.Hide()
        If Not ADminlog Then
            txtindentno.ReadOnly = True
            gridtxtentno.Visible = False
        Else
            txtindentno.ReadOnly = False
            gridtxtentno.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Mirrors AllHide, but for an admin the entry number lookup becomes visible and the indent
    ''' number stays editable.
    ''' </summary>
    Public Sub AllShow()
        LBLEFTheadname.Show()
        lblhead.Show()
        Panel6.Show()
        lblcode.Show()
        txtcodeno.Show()
        gridtxtentno.Show()
        rbitemcode.Show()
        rbitemname.Show()
        chksaveprint.Show()
        chkcloseindent.Show()
        lblapproveddt.Show()
        dtpickerapproveddt.Show()
        lblprint.Show()
        cmbprint.Show()
        If Not ADminlog Then
            txtindentno.ReadOnly = True
            gridtxtentno.Visible = False
        Else
            txtindentno.ReadOnly = False
            gridtxtentno.Visible = True
        End If
    End Sub

    Public Sub fillseries()
        ' Opens cn without closing it first, so cn must already be closed when this is called.
        cmd1 = New SqlClient.SqlCommand("select Provalt from MstProperty where Proform='SERIES' AND ProNm='INDENT_SERIES'", cn)
        cn.Open()
        dr = cmd1.ExecuteReader()
        If dr.Read Then
            ' And evaluates both sides. A null value converts to "", which is not " ", but
            ' IsDBNull then sends it to the else branch. A single space also gives an empty
            ' series. gridvis runs in both cases.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                gridtxtseries.TextBox1.Text = dr.GetString(0)
                gridtxtseries.gridvis()
            Else
                gridtxtseries.TextBox1.Text = ""
                gridtxtseries.gridvis()
            End If
        End If
        cn.Close()
    End Sub

    Public Sub fillcomboprint(ByVal check As String)
        sql = "select ProValT from MstProperty where ProNm=@check and ProForm='INDENT' and ProDsp='FT' "
        cmd1 = New SqlClient.SqlCommand(sql, cn)
        ' The format name is passed as a parameter; Nothing becomes an empty string, which matches
        ' no property row and leaves cmbprint unchanged.
        cmd1.Parameters.AddWithValue("@check", If(check, ""))
        cn.Close()
        cn.Open()
        dr = cmd1.ExecuteReader()
        If dr.Read Then
            ' The stored format name is shown in upper case, so "a4" appears as "A4".
            cmbprint.Text = dr.GetString(0).ToUpper
        End If
        cn.Close()
    End Sub

End Class
End Namespace
