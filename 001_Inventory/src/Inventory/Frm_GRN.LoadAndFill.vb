' Sets up the goods receipt (GRN) entry form when it opens and supplies the lookup helpers that
' the load sequence calls. GRN_Load fetches the next entry, GRN and JV numbers and fills the combo
' boxes from master tables. It then points each lookup control at its query, shows or hides
' optional fields from property flags, and applies the admin and date-edit rules and the user's
' rights. Most helpers share the form-wide connection cn and the command and reader fields cmd and
' dr, closing cn before reopening it. Order matters: the commodity list and its default must be in
' place, and the GRN date set, before Flex_Data builds the tax grid for that commodity on that
' date.
Imports System.Windows.Forms
Imports System.EventArgs
Namespace Inventory
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form

    Private ChkBillNo001 As Boolean = True


    ''' <summary>
    ''' Script engine for the form; its language is set to VBScript during load.
    ''' </summary>
    Dim SC1 As New MSScriptControl.ScriptControl
    Dim cshamt As Double = 0
    Dim skiamt As Double = 0
    Dim vtamt As Double = 0
    Dim avtamt As Double = 0
    Dim k As Integer = 0
    Dim j As Integer = 0
    Dim f1 As Integer = 0
    Dim f As Integer = 0
    Dim g As Integer = 0
    Dim o As Integer = 0
    Dim v As Integer = 1
    Dim x As Integer = 1
    ''' <summary>
    ''' Stays "0" unless the load finds a ledger named 'PURCHASE ACCOUNT', whose CdLed then replaces
    ''' it.
    ''' </summary>
    Dim CdPurchase As String = "0"
    Dim ToolTip As New ToolTip
    ''' <summary>
    ''' INI file read during load for the save-and-print default (GRNchk) and the register column
    ''' (Pur_Col).
    ''' </summary>
    Dim sPath As String = "C:\Windows\X.ini"
    Dim rejno As Integer = 0
    Dim adp As New SqlClient.SqlDataAdapter
    Dim Pline As Integer = 0
    Dim dset, dsetV, ds, dsetVatDet, dsCname As New DataSet

    Dim ModAmt As Double = 0
    Dim CmdCommit As New SqlClient.SqlCommand
    ''' <summary>
    ''' Filled at the end of load from the first StxNO value in mstcmp.
    ''' </summary>
    Dim StxNo As String = ""
    Private Sub GRN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        AllHide()
        panelsearch.Visible = False
        CenterForm(Me)
        ' Runs before the date is set because it only needs the branch; it fills txtcode and
        ' TxtJvEntNo.
        codegenerate()
        ServerDate()
        mtbgrndate.Text = Convert.ToString(ServerDateTime)
        LblDt.Text = mtbgrndate.Text

        filldefaultseries()
        fillcommodity()
        fillbilltype()
        fillcomboprint("Print_Format")
        fillCmbGrnHd()

        gridtxtpartynm.Enabled = True
        SC1.Language = "VBScript"

        ' The default "False" applies when the key is missing; any stored value must be one that
        ' CBool can parse.
        sValue = INIRead(sPath, "GRNchk", "GRN_chk", "False")
        If CBool(sValue) = True Then
            chksaveprint.Checked = True
        Else
            chksaveprint.Checked = False
        End If
        txtExpenses.Text = ""
        txtExcAmount.Text = ""
        txtExpenses.Text = Format(txtExpenses.Text, "0.00")
        txtExcAmount.Text = Format(txtExcAmount.Text, "0.00")
        ' Must follow fillcommodity and come before Flex_Data, because Flex_Data looks up the
        ' commodity by the text this sets in cmbcomd.
        changecommidity("COMMIDITY_TYPE")
        Flex_Data()
        Flex_Data_1()


        ' The series, GRN-number and supplier-search lookups are limited to the current branchno;
        ' the entry-number and party lookups are not.
        gridtxtseries.DbQuery = "select Distinct series from TrnGRN Where TrnGrn.Branchno='" & branchno.ToString & "' order by series"
        gridtxtseries.fieldnm = "Series"
        gridtxtseries.TabNm = "TrnGRN"

        gridtxtentno.DbQuery = "select EntNo from TrnGRN order by EntNo"
        gridtxtentno.TabNm = "TrnGRN"
        gridtxtentno.fieldnm = "EntNo"

        gridtxtseriessearch.DbQuery = "select Distinct series from TrnGRN Where TrnGrn.Branchno='" & branchno.ToString & "' order by series"
        gridtxtseriessearch.fieldnm = "Series"
        gridtxtseriessearch.TabNm = "TrnGRN"

        gridtxtGRNNo.DbQuery = "select Distinct cdGRNNo from TrnGRN Where TrnGrn.Branchno='" & branchno.ToString & "' order by CDGRNNO"
        gridtxtGRNNo.fieldnm = "cdGRNNo"
        gridtxtGRNNo.TabNm = "TrnGRN"

        gridtxtpartynm.DbQuery = "SELECT LedNmE FROM MstLedger where approve='1' order by LedNmE"
        gridtxtpartynm.fieldnm = "LedNmE"
        gridtxtpartynm.TabNm = "MstLedger"
        GridTxtPartynmQuery()

        GridtxtAcHd.DbQuery = "SELECT LedNmE FROM MstLedger where approve='1' order by LedNmE"
        GridtxtAcHd.fieldnm = "LedNmE"
        GridtxtAcHd.TabNm = "MstLedger"

        gridtxtsrchpartynm.DbQuery = "Select Distinct MstLedger.LedNmE FROM TrnGRN INNER JOIN MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed where TrnGRN.Data = 'GRN' And TrnGrn.Branchno='" & branchno.ToString & "' order by MstLedger.LedNmE"
        gridtxtsrchpartynm.fieldnm = "LedNmE"
        gridtxtsrchpartynm.TabNm = "TrnGRN"

        gridtxtpreparedby.DbQuery = "select empnm from MstEmp Where Status = 'Y' order by empnm"
        gridtxtpreparedby.fieldnm = "empnm"
        gridtxtpreparedby.TabNm = "MstEmp"



        GridtxtRegCol.DbQuery = "select Name from mstgen where MStName = 'REGCOLOUM' order by name"
        GridtxtRegCol.fieldnm = "Name"
        GridtxtRegCol.TabNm = "MstGen"

        ' changecheck returns "" when no property row exists, and Val turns that into 0, so the
        ' box is ticked only when Check_Rate is 1.
        If Convert.ToInt32(Val(changecheck("Check_Rate")) = 1) Then
            chkrate.Checked = True
        Else
            chkrate.Checked = False
        End If


        cmd = New SqlClient.SqlCommand("Select CdLed From MstLedger Where LedNme = 'PURCHASE ACCOUNT'", cn)
        ' cn is closed first because calling Open on a connection that is already open throws.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            CdPurchase = dr.Item("CdLed").ToString
        End If
        cn.Close()

        sql = "Select ProValN FROM MstProperty WHERE ProForm = 'windows' AND ProNm = 'engineering' and ProDsp='LN'"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' When EnggOff is 1, non-admin users may still edit the GRN date and number (see the
            ' rights block below).
            EnggOff = dr.GetDouble(0)
        End If
        Dim sLNRevCap, sLNExp, sLNModType, sLNExcAmt, sLNGrnAmtDiffJv As String
        Dim sGRNHd As String
        ' Each property comes back as a string with "0" as its default; the comparisons below
        ' convert "1" to the number 1. The flags are only ever set to True here, never cleared.
        sGRNHd = Get_Property("GRN_Head", "GRN", "0")
        sLNRevCap = Get_Property("Rev_Cap", "GRN", "0")
        sLNExp = Get_Property("Expenses", "GRN", "0")
        sLNModType = Get_Property("Modvate_Type", "GRN", "0")
        sLNExcAmt = Get_Property("Exc_Amount", "GRN", "0")
        sLNGrnAmtDiffJv = Get_Property("Grn_Amt_Diff_Jv", "GRN", "0")
        ModAmt = 0
        If sGRNHd = 1 Then IsGRNHead = True
        If sLNRevCap = 1 Then IsRevCap = True
        If sLNExp = 1 Then IsExpenses = True
        If sLNModType = 1 Then IsModvateType = True
        If sLNExcAmt = 1 Then IsExcAmount = True
        If sLNGrnAmtDiffJv = 1 Then ISGrn_Amt_Diff_Jv = True
        If IsGRNHead = True Then
            CmbGrnHd.Visible = True
            LbGrnHd.Visible = True
        Else
            CmbGrnHd.Visible = False
            LbGrnHd.Visible = False
        End If
        If IsRevCap = True Then
            cmbRevCap.Visible = True
            lblRevCap.Visible = True
        Else
            cmbRevCap.Visible = False
            lblRevCap.Visible = False
        End If
        If IsExpenses = True Then
            txtExpenses.Visible = True
            lblExpenses.Visible = True
        Else
            txtExpenses.Visible = False
            lblExpenses.Visible = False
        End If
        If IsModvateType = True Then
            cmbModvateType.Visible = True
            lblModvateType.Visible = True
        Else
            cmbModvateType.Visible = False
            lblModvateType.Visible = False
        End If
        If IsExcAmount = True Then
            txtExcAmount.Visible = True
            lblExcAmount.Visible = True
        Else
            txtExcAmount.Visible = False
            lblExcAmount.Visible = False
        End If

        ' Revenue and Capital are added only when the field is shown, so a hidden cmbRevCap stays
        ' empty.
        If cmbRevCap.Visible = True Then
            cmbRevCap.Items.Add("Revenue")
            cmbRevCap.Items.Add("Capital")
            cmbRevCap.SelectedItem = "Revenue"
            cmbRevCap.DropDownStyle = ComboBoxStyle.DropDownList
        End If
        fillModvateType()
        flx_Gr()
        flx_Gr1()
        flx_Gr2()

        ' Both branches put the stored value in the register-column lookup and refresh it, so
        ' "FORM-16" ends up treated like any other value.
        sValue = INIRead(sPath, "Pur_Col", "Reg.Col", "")
        If sValue = "FORM-16" Then
            GridtxtRegCol.TextBox1.Text = "FORM-16"
            GridtxtRegCol.gridvis()
        Else
            GridtxtRegCol.TextBox1.Text = sValue
            GridtxtRegCol.gridvis()
        End If
        cmbbilltype.Text = ""

        ' Series and GRN number are always read-only. Non-admins also lose the entry-number
        ' lookup, and they can change the date only when EnggOff is 1.
        If ADminlog = False Then
            gridtxtseries.TextBox1.ReadOnly = True
            txtgrnno.ReadOnly = True
            If EnggOff = 1 Then
                mtbgrndate.ReadOnly = False
                dtp1.Enabled = True
                txtgrnno.Enabled = True
            Else
                mtbgrndate.ReadOnly = True
                dtp1.Enabled = False
                txtgrnno.Enabled = False
            End If
            gridtxtentno.Visible = False
        Else
            gridtxtseries.TextBox1.ReadOnly = True
            txtgrnno.ReadOnly = True
            mtbgrndate.ReadOnly = False
            dtp1.Enabled = True
            txtgrnno.Enabled = True
        End If
        ' Searches default to a date range, so the from/to pickers start enabled.
        chkdatewise.Checked = True
        lblfrom.Enabled = True
        dtpfrom.Enabled = True
        lblto.Enabled = True
        dtpto.Enabled = True


        SetFromToDate()
        UserRights()
        MSFWo.Visible = False

        cmd = New SqlClient.SqlCommand("Select StxNO from mstcmp", cn)
        If cn.State = ConnectionState.Closed Then cn.Open()
        StxNo = cmd.ExecuteScalar
    End Sub


    ''' <summary>
    ''' Lists each distinct ledger whose AccTy is 'PB', reading the rows from dr5 after fillreder
    ''' runs the query, then clears the selection so no head is chosen by default.
    ''' </summary>
    Public Sub fillCmbGrnHd()
        Dim strQry As String = "SELECT DISTINCT LedNmE FROM MstLedger WHERE (AccTy = 'PB')"
        fillreder(strQry, "")
        If dr5.HasRows Then
            While dr5.Read
                CmbGrnHd.Items.Add(dr5("LedNmE").ToString)
            End While
            CmbGrnHd.Text = ""
            CmbGrnHd.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Get_Right fills URights for this user, menu item and branch. A letter is added for each
    ''' right held, so Add, Edit and Printing give "AEP". Delete and print follow their own flags,
    ''' while save stays enabled if either Add or Edit is held.
    ''' </summary>
    Public Sub UserRights()
        Get_Right(UserCode, MDIParent1.GRNToolStripMenuItem1.Tag, branch, 1, URights)
        Dim r As String = ""
        If URights.Add = 1 Then r += "A"
        If URights.Edit = 1 Then r += "E"
        If URights.Del = 1 Then r += "D"
        If URights.Fshow = 1 Then r += "F"
        If URights.VEIW = 1 Then r += "V"
        If URights.Printing = 1 Then r += "P"
        LblRight.Text = r
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If
    End Sub


    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent so the controls it touches already exist.
        frmset(Me)
    End Sub


    ''' <summary>
    ''' Entry numbers carry the branch above the millions. Branch 3 starts at "3000001"
    ''' (3000001/1000000 = 3), and a last EntNo of 3000042 gives 3000043. Read Uncommitted lets the
    ''' query see rows other sessions have not yet committed. Any exception is swallowed, leaving
    ''' the text boxes as they were.
    ''' </summary>
    Public Sub codegenerate()
        Try
            cmd = New SqlClient.SqlCommand("Set Transaction Isolation Level Read Uncommitted select top 1 EntNo from TrnGRN where EntNo/1000000='" & Convert.ToString(branch) & "' order by EntNo desc ", cn)
            cn.Close()
            cn.Open()
            Dim cd As String = Convert.ToString(cmd.ExecuteScalar())
            If cd = "" Then
                txtcode.Text = Convert.ToString(branch) & "000001"
            Else
                txtcode.Text = Convert.ToString(Convert.ToInt32(cd) + 1)
            End If
            cn.Close()

            ' Same scheme for JV entries, using TrnGrnJv through CmdExeScalar.
            sql = "Set Transaction Isolation Level Read Uncommitted select top 1 EntNo from TrnGrnJv where EntNo/1000000='" & Convert.ToString(branch) & "' order by EntNo desc "
            cd = CmdExeScalar(sql, "")
            If cd = "" Then
                TxtJvEntNo.Text = Convert.ToString(branch) & "000001"
            Else
                TxtJvEntNo.Text = Convert.ToString(Convert.ToInt32(cd) + 1)
            End If
        Catch ex As Exception
            Dim a As String = ex.ToString
        End Try
        cn.Close()
    End Sub

    Public Sub fillbilltype()
        sql = "select Name from MstGen Where MstName='SALE TYPE'"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        Do While dr.Read
            cmbbilltype.Items.Add(dr.GetString(0))
        Loop
        cn.Close()
    End Sub
    Public Sub fillModvateType()
        sql = "select Name from MstGen Where MstName='MODVATE TYPE'"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        Do While dr.Read
            cmbModvateType.Items.Add(dr.GetString(0))
        Loop
        If cmbModvateType.Items.Count > 0 Then cmbModvateType.SelectedIndex = 0
        cn.Close()
    End Sub

    ''' <summary>
    ''' Loads the default GRN series, then the next GRN and JV numbers for that series.
    ''' </summary>
    Private Sub filldefaultseries()
        Dim fl As Integer = 0

        cmd = New SqlClient.SqlCommand("select Provalt from MstProperty where Proform='SERIES' AND ProNm='GRN_SERIES'", cn)

        cn.Open()

        dr = cmd.ExecuteReader
        If dr.Read Then
            ' A lone space or a NULL series is treated as no default series.
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                gridtxtseries.TextBox1.Text = dr.GetString(0)
            Else
                gridtxtseries.TextBox1.Text = ""
            End If
        End If
        cn.Close()

        ' Only rows with IsEditDel='C' in the current branch count; a highest CdGRNNo of 57 gives
        ' 58, and no rows gives 1.
        sql = "select Max(CdGRNNo) from TrnGRN where Series = @Series and IsEditDel='C' And TrnGRN.BranchNo='" & branchno.ToString & "'"

        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
        cn.Open()

        dr = cmd.ExecuteReader
        fl = 0

        If dr.Read Then

            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then

                fl = dr.GetInt64(0)
                fl = fl + 1
                txtgrnno.Text = fl

            Else

                txtgrnno.Text = 1

            End If

        End If
        cn.Close()

        ' isnull turns an empty table into 0, so the first number is "JV-1"; a max of 12 gives
        ' "JV-13".
        sql = "select isnull(Max(CdJvNo),0) from TrnGRNJv where Series = 'JV' and IsEditDel='C'"
        TxtJvNo.Text = "JV-" & (CmdExeScalar(sql, "") + 1).ToString
    End Sub

    ''' <summary>
    ''' Appends the commodities tagged 'MIN' and then those tagged 'wo', each group in mstid order,
    ''' so the 'MIN' ones always come first in the list.
    ''' </summary>
    Private Sub fillcommodity()

        cmd = New SqlClient.SqlCommand("select mstid, Name from mstgen where MStName = 'COMMODITY' and UPPER(Det2Eng) = 'MIN' Order by Mstid ", cn)
        cn.Open()
        dr = cmd.ExecuteReader
        Do While dr.Read
            cmbcomd.Items.Add(dr.GetString(1))
        Loop
        cn.Close()

        cmd = New SqlClient.SqlCommand("SELECT MSTID, NAME FROM MSTGEN WHERE MSTNAME='COMMODITY' AND UPPER(Det2Eng)='wo' order by mstid", cn)
        cn.Open()
        dr = cmd.ExecuteReader

        While dr.Read
            cmbcomd.Items.Add(dr.Item(1).ToString)
        End While
        cn.Close()

    End Sub
    ''' <summary>
    ''' Puts the upper-cased text of the matching GRN property into cmbprint; the text is left
    ''' unchanged when no row matches.
    ''' </summary>
    Sub fillcomboprint(ByVal check As String)
        sql = "select ProValT from MstProperty where ProNm=@Check and ProForm='GRN' and ProDsp='FT' "
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Check", check)
        cn.Close()
        cn.Open()

        dr = cmd.ExecuteReader
        If dr.Read Then
            cmbprint.Text = dr.GetString(0).ToUpper
        End If

        cn.Close()
    End Sub
    ''' <summary>
    ''' Always returns an empty string; its only effect is setting cmbcomd.Text from the matching
    ''' property.
    ''' </summary>
    Function changecommidity(ByVal check As String) As String
        Dim mystring As String = ""

        cmd = New SqlClient.SqlCommand("select ProValT from MstProperty where ProNm=@Check and ProForm='GRN' and ProDsp='FT'", cn)
        cmd.Parameters.AddWithValue("@Check", check)
        cn.Close()
        cn.Open()

        dr = cmd.ExecuteReader

        If dr.Read Then
            cmbcomd.Text = dr.GetString(0).ToUpper


        End If
        cn.Close()

        Return mystring
    End Function
    ''' <summary>
    ''' Returns the numeric property value as text, or "" when no row matches.
    ''' </summary>
    Function changecheck(ByVal check As String) As String
        Dim mystring As String = ""

        cmd = New SqlClient.SqlCommand("select ProValN from MstProperty where ProNm=@Check and ProForm='MIN' and ProDsp='LN'", cn)
        cmd.Parameters.AddWithValue("@Check", check)
        cn.Close()
        cn.Open()

        dr = cmd.ExecuteReader

        If dr.Read Then
            mystring = dr.GetDouble(0)

        End If

        cn.Close()

        Return mystring
    End Function
    ''' <summary>
    ''' Rebuilds the MSFTax tax grid for the selected commodity, using the tax setup in force on the
    ''' GRN date.
    ''' </summary>
    Private Sub Flex_Data()
        cn2 = cn
        ' Resets the grid to the header row plus one empty row.
        MSFTax.Rows = 1
        MSFTax.Rows = 2
        cmd = New SqlClient.SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @Name Order by Mstid ", cn)
        cmd.Parameters.AddWithValue("@Name", cmbcomd.Text)
        cn.Close()
        cn.Open()
        Dim com_code As Integer
        Dim eff_date As String
        Dim sSql As String

        ' This local reader hides the shared dr field, so the reader opened further down is local
        ' too.
        Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
        If dr.Read Then
            com_code = dr.GetInt32(0)
        Else
            ' An unknown commodity leaves the grid with just its one empty row.
            Exit Sub
        End If
        cn.Close()
        ' The masked box shows "/  /" when no date has been entered.
        If mtbgrndate.Text.Trim = "/  /" Then
            eff_date = ""
        Else
            eff_date = Convert.ToString(Format(Convert.ToDateTime(mtbgrndate.Text), "dd/MMM/yyyy"))
        End If
        ' The inner query picks the MstComTax entry with the latest EffDt on or before the GRN
        ' date. With setups taking effect at two dates and a GRN dated between them, the earlier
        ' setup applies. Its fields are then listed in DOrder.
        sSql = " SELECT MstTaxFeild.*, MstTaxFeildM.TaxName1 AS tname," & _
                "MstTaxFeildM.Taxper1 AS ReportString," & _
                "MstTaxFeildM.Gujarati AS Category " & _
                " FROM MstTaxFeild INNER JOIN MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno " & _
                " WHERE MstTaxFeild.EntNo =  (SELECT TOP 1 Entno FROM MstComTax WHERE Mstid = '" & com_code & "' " & _
                " AND Effdt <= '" & eff_date & "' ORDER BY EffDt DESC )  ORDER BY MstTaxFeild.DOrder "
        cmd = New SqlClient.SqlCommand(sSql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        Dim f1 As Integer = 0
        Dim sValue As String
        Dim cValue As Double
        Dim bValue As Byte


        MSFTax.Rows = 1
        MSFTax.Rows = 2
        Do While dr.Read
            ' The serial number is the row count minus one, so the first data row (Rows = 2) gets
            ' 1.
            sValue = MSFTax.Rows - 1
            MSFTax.TextMatrix(MSFTax.Row, 0) = sValue.ToString
            ' Column indexes 10 to 12 are the aliases tname, ReportString and Category that follow
            ' MstTaxFeild.* in the select list.
            sValue = If(dr.IsDBNull(10) = True, "", dr.GetString(10))
            MSFTax.TextMatrix(MSFTax.Row, 1) = sValue.ToString 'tax name display
            sValue = If(dr.IsDBNull(3) = True, "+", dr.GetString(3)) 'add substract 
            MSFTax.TextMatrix(MSFTax.Row, 2) = sValue.ToString
            ' cValue is a Double, so the formatted text converts back to a number and its ToString
            ' drops trailing zeros: 5.00 shows as "5".
            cValue = If(dr.IsDBNull(4) = True, "0.00", Format(dr.GetDouble(4), "0.00")) 'tax rate in % 
            MSFTax.TextMatrix(MSFTax.Row, 3) = cValue.ToString 'tax rate
            cValue = 0
            MSFTax.TextMatrix(MSFTax.Row, 4) = cValue.ToString
            sValue = If(dr.IsDBNull(5) = True, "", dr.GetString(5)) ''basic calculation  code from actual CALC master 
            MSFTax.TextMatrix(MSFTax.Row, 5) = sValue.ToString
            bValue = If(dr.IsDBNull(7) = True, CByte(0), dr.GetByte(7)) 'seq
            MSFTax.TextMatrix(MSFTax.Row, 6) = bValue.ToString
            bValue = If(dr.IsDBNull(6) = True, CByte(0), dr.GetByte(6)) 'tax order
            MSFTax.TextMatrix(MSFTax.Row, 7) = bValue.ToString
            bValue = If(dr.IsDBNull(9) = True, CByte(0), dr.GetByte(9)) 'excise checking yes =1 no =2
            MSFTax.TextMatrix(MSFTax.Row, 8) = bValue.ToString

            sValue = If(dr.IsDBNull(12) = True, "", dr.GetString(12)) 'tax category  code
            MSFTax.TextMatrix(MSFTax.Row, 9) = sValue.ToString

            GSTEnabled(MSFTax.Row)


            ' ReportString identifies the VAT, AVAT, cash-discount and skim-discount lines, and
            ' their row numbers are kept for later tax calculations.
            If dr.GetString(11).ToUpper = "VAT" Then
                vatrow = MSFTax.Row
            End If
            If dr.GetString(11).ToUpper = "AVAT" Then
                avatrow = MSFTax.Row
            End If
            If dr.GetString(11).ToUpper = "CASH DISCOUNT" Then
                cashrow = MSFTax.Row
            End If
            If dr.GetString(11).ToUpper = "SKIM DISC" Then
                skimrow = MSFTax.Row
            End If
            ' Tax_Calc runs once for each row as the row is added.
            Tax_Calc()
            ' The grid always grows one row ahead, leaving an empty row after the last data row.
            MSFTax.Rows += 1
            MSFTax.Row += 1
        Loop
        Dim h As String

        If MSFTax.Rows > 2 Then h = MSFTax.TextMatrix(2, 4)
        cn.Close()

        ' Removes that trailing empty row.
        MSFTax.Rows -= 1
        ' Colours columns 1 to 4 of the grid's current row.
        MSFTax.Col = 1
        MSFTax.CellBackColor = Color.LightSkyBlue
        MSFTax.Col = 2
        MSFTax.CellBackColor = Color.LightSkyBlue
        MSFTax.Col = 3
        MSFTax.CellBackColor = Color.LightSkyBlue
        MSFTax.Col = 4
        MSFTax.CellBackColor = Color.LightSkyBlue
        MSFTax.Visible = True

    End Sub
End Class
End Namespace
