' Prepares the purchase order form for entry. On load it reads the company short name, the
' engineering flag and several PO switches from MstProperty. It then sets up each lookup grid's
' source table, field and query, restores the last print choice and PO type from an INI file, and
' applies the user's rights to the buttons last. The clear routine puts the form back into insert
' mode. Both fillsee and fillseries derive the next PO number as the highest committed CdPoNo for
' the current series and branch plus one. Every database step shares the connection cn, and most
' also share cmd and dr; each one closes cn before opening it.
Imports System.Data
Imports System.Data.SqlClient
Imports System.windows.forms

Imports ADODB
Imports Microsoft.Office.Interop

Namespace Inventory
Partial Public Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form

    Dim dt As String = ""
    Dim cd As String = ""
    Dim g As Integer = 0
    Dim v As Integer = 1
    Dim cdind As String = ""
    Dim inseri As String = ""
    Dim insdept As String = ""
    Dim indentSeries As String = ""
    Dim dispamt As Double = 0
    Dim dispamt1 As Double = 0
    Private saveit As Integer = 0
    Dim sValue As String = ""
    ''' <summary>
    ''' INI file read during load for the save-and-print check box and the last PO type.
    ''' </summary>
    Dim sPath As String = "C:\Windows\X.ini"
    Dim dset As New DataSet
    Dim dsetM As New DataSet
    Dim ds As New DataSet
    Dim dsCname As New DataSet
    Dim adp As New SqlDataAdapter
    Dim Pline As Integer = 0
    Dim cdno As String = ""
    Dim PrintWithoutApproval As String = ""
    Dim PreferVendor As String = ""
    ''' <summary>
    ''' Set from the Print_Without_Approval property during load; the locals declared there with the
    ''' same names as PrintWithoutApproval and PreferVendor receive the raw strings, not these
    ''' fields.
    ''' </summary>
    Dim IsPrintPO As Boolean = True
    Dim IsPreferVendor As Boolean = False
    ''' <summary>
    ''' True only when the Approval_Through_SMS property is 1 and the SMS001 database exists; the
    ''' SMS check box follows it.
    ''' </summary>
    Dim ApproveThroughSMS As Boolean = False
    Dim SName As String = ""
    ''' <summary>
    ''' Filled during load with the approvers whose POAppLim is above zero, in ascending order of
    ''' that limit.
    ''' </summary>
    Dim SMSApproval As New DataSet
    Dim SMSApprovalName As String = ""
    Dim SMSMobileNumber As String = ""
    Dim SMS_String As String = ""

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent, so frmset receives the form with its designer controls
        ' already created.
        MainMod.frmset(Me)
    End Sub

    Private Sub PurchaseOrder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '<====================================================== CMPNY NAME  ====================================================>
        Dim cmd As New SqlCommand("SELECT ShortName FROM MstCmp where CmpNo=@CmpNo", cn)
        ' If() swaps a Nothing branch number for an empty string, so the parameter always carries
        ' a value.
        cmd.Parameters.AddWithValue("@CmpNo", If(branchno, ""))

        ' Closing first means Open never meets a connection left open by an earlier step, which
        ' SqlConnection.Open would reject.
        cn.Close()
        cn.Open()
        SName = NullStr(cmd.ExecuteScalar())
        cn.Close()

        sql = "Select ProValN FROM MstProperty WHERE ProForm = 'windows' AND ProNm = 'engineering' and ProDsp='LN'"

        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' GetDouble needs the column to be a float; when no row matches, EnggOff keeps
            ' whatever value it already had. EnggOff later widens the party list and unlocks date
            ' and number editing.
            EnggOff = dr.GetDouble(0)
        End If
        cn.Close()

        Dim PrintWithoutApproval As String
        PrintWithoutApproval = Get_Property("Print_Without_Approval", "PO", "0")
        ' The string is converted to a number for the comparison, so a stored "1" gives True and
        ' the default "0" gives False.
        If PrintWithoutApproval = 1 Then
            IsPrintPO = True
        Else
            IsPrintPO = False
        End If

        Dim PreferVendor As String
        PreferVendor = Get_Property("Prefer_Vendor", "PO", "0")
        If PreferVendor = 1 Then
            IsPreferVendor = True
        Else
            IsPreferVendor = False
        End If

        Dim SMSApprove As String
        SMSApprove = Get_Property("Approval_Through_SMS", "PO", "0")
        If SMSApprove = 1 Then
            ApproveThroughSMS = True
            chkSendSMS.Checked = True
            chkSendSMS.Visible = True
            ' SMS approval needs the SMS001 database, so its presence is checked in the server
            ' catalogue before any approver list is loaded.
            sql = "select name from master.dbo.sysdatabases where name='SMS001'"
            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            Dim dr2 As SqlDataReader
            dr2 = cmd.ExecuteReader
            If dr2.HasRows = False Then
                MsgBox("Database 'SMS001' Not Found , So, SMS Send Utility Not Work", , MsgTitle)
                ApproveThroughSMS = False
                chkSendSMS.Visible = False
                chkSendSMS.Checked = False
            Else
                cn.Close()
                ' Ordering by POAppLim puts the approver with the lowest limit in the first row of
                ' SMSApproval.
                sql = "Select Distinct UserId,UserNm,POAppLim,Mobile From URights,MstAddUser Where URights.UserId=MstAddUser.CdUser and POAppLim> 0 Order By POAppLim"
                cmd = New SqlCommand(sql, cn)
                cn.Close()
                cn.Open()
                Dim adp2 As New SqlDataAdapter(sql, cn)
                adp2.Fill(SMSApproval)
                cn.Close()
            End If
        Else
            ApproveThroughSMS = False
            chkSendSMS.Visible = False
            chkSendSMS.Checked = False
        End If

        Call AllHide()
        ' A width of zero keeps grid columns 6 and 7 in the grid but out of sight.
        msf.set_ColWidth(6, 0)
        msf.set_ColWidth(7, 0)
        ' FillPOType has to run before the Direct/Indent visibility check below, because that
        ' check reads the item it selects. The PO type restored from the INI file is set only
        ' after this check.
        Call FillPOType()

        Call condb()
        Call ServerDate()
        panelsearch.Visible = False
        Call CenterForm(Me)

        lblmode.BackColor = lbltitle.BackColor

        gridtxtentno.TextBox1.Width = gridtxtentno.Width
        Call showornot()
        Call codegenerate()
        Call fillcomboprint("Print_Format")
        ' Direct orders are keyed by department; every other type picks indent numbers from the
        ' check list.
        If cmbpotype.Text = "Direct" Then
            lbldepart.Visible = True
            gridtxtdepartment.Visible = True
            chklistindentno.Visible = False
        Else
            lbldepart.Visible = False
            gridtxtdepartment.Visible = False
            chklistindentno.Visible = True
        End If

        chkdatewise.Checked = True
        dtpickerto.Enabled = True
        dtprickerfrom.Enabled = True

        cmbpotype.Focus()

        gridpartynm.fieldnm = "LedNme"
        gridpartynm.TabNm = "MstLedger"
        If EnggOff = 1 Then
            ' With EnggOff equal to 1, every approved active ledger is offered; otherwise only
            ' ledgers whose AccTy is 'SC' are listed.
            gridpartynm.DbQuery = "Select LedNme from MstLedger where approve='1' AND deactive<>'Y' order by LedNme"
        Else
            gridpartynm.DbQuery = "Select LedNme from MstLedger where approve='1' and deactive<>'Y' and AccTy='SC' order by LedNme"
        End If

        gridtxtentno.DbQuery = "select EntNo from TrnPurchaseOrder order by EntNo"
        gridtxtentno.TabNm = "TrnPurchaseOrder"
        gridtxtentno.fieldnm = "EntNo"

        gridtxtseries.fieldnm = "Series"
        gridtxtseries.TabNm = "TrnPurchaseOrder"
        ' This query is built by concatenation, so apostrophes in branchno are doubled to keep the
        ' literal intact.
        gridtxtseries.DbQuery = "Select Distinct Series from TrnPurchaseOrder where TrnPurchaseOrder.Branchno='" & Replace(branchno, "'", "''") & "' order by Series"

        gridsearchpartynm.fieldnm = "LedNmE"
        gridsearchpartynm.TabNm = "MstLedger"
        gridsearchpartynm.DbQuery = "SELECT DISTINCT dbo.MstLedger.LedNmE FROM dbo.TrnPurchaseOrder INNER JOIN " & _
                                    "dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed order by dbo.MstLedger.LedNmE"

        gridtxtitemcode.fieldnm = "ItemNo"
        gridtxtitemcode.TabNm = "MstItm"
        ' The text box is read when this string is built, so at load an empty box makes the
        ' pattern '%', which matches every active approved item code.
        gridtxtitemcode.DbQuery = "select ItemNo from MstItm where ChkActInact=0  and MstItm.Approve='1' and ItemNo like '" & Replace(gridtxtitemcode.TextBox1.Text, "'", "''") & "%' and dbo.MstItm.Data='ITM' order by ItemNo"
        gridtxtitemname.fieldnm = "ItemNmE"
        gridtxtitemname.TabNm = "MstItm"
        gridtxtitemname.DbQuery = "select ItemNme from MstItm where ChkActInact=0  and MstItm.Approve='1' and dbo.MstItm.Data='ITM' order by ItemNme"

        gridtxtdepartment.TabNm = "MstGen"
        gridtxtdepartment.fieldnm = "name"
        gridtxtdepartment.DbQuery = "select DISTINCT name from mstgen where mstname='DEPARTMENT' and name<>'NONE' order by name"

        gridpartynm.TextBox1.Width = gridpartynm.Width
        gridtxtdepartment.TextBox1.Width = gridtxtdepartment.Width

        gridtxtemployee.TextBox1.Width = gridtxtemployee.Width
        ' Sets the default series and then the next PO number for it.
        Call fillseries()
        rbdtnitemnm.Checked = True
        msf2.Visible = False
        MSF3.Visible = False
        txtpomsf.Visible = False
        txtpomsf2.Visible = False
        mktextboxdt.Text = ServerDateTime
        txtsearchpono.Enabled = False
        txtsearchseries.Enabled = False
        gridsearchpartynm.TextBox1.Enabled = False
        txtsearchamt.Enabled = False
        rbdtnpono.Checked = True
        MaximizeBox = False
        MinimizeBox = False
        gridtxtitemcode.Visible = False
        gridtxtitemname.Visible = False

        LBMessage.Text = "Enter The PO Type"

        ' Each label is replaced only when a PO_CONDITION caption exists. Every changelabel call
        ' runs its own query, so a label that has a caption costs two lookups.
        If changelabel("PO_1") <> "" Then
            lblpo1.Text = changelabel("PO_1")
        End If
        If changelabel("PO_2") <> "" Then
            lblpo2.Text = changelabel("PO_2")
        End If
        If changelabel("PO_3") <> "" Then
            lblpo3.Text = changelabel("PO_3")
        End If
        If changelabel("PO_4") <> "" Then
            lblpo4.Text = changelabel("PO_4")
        End If
        If changelabel("PO_5") <> "" Then
            lblpo5.Text = changelabel("PO_5")
        End If
        If changelabel("PO_6") <> "" Then
            lblpo6.Text = changelabel("PO_6")
        End If
        If changelabel("PO_7") <> "" Then
            lblpo7.Text = changelabel("PO_7")
        End If
        If changelabel("PO_8") <> "" Then
            lblpo8.Text = changelabel("PO_8")
        End If
        If changelabel("PO_9") <> "" Then
            lblpo9.Text = changelabel("PO_9")
        End If
        If changelabel("PO_10") <> "" Then
            lblpo10.Text = changelabel("PO_10")
        End If

        ' Each of the ten condition lookups offers the distinct values already saved in the
        ' matching T1 to T10 column.
        gridtxtpo1.fieldnm = "T1"
        gridtxtpo1.TabNm = "TrnPurchaseOrder"
        gridtxtpo1.DbQuery = "select distinct T1 from TrnPurchaseOrder order by T1"

        gridtxtpo2.fieldnm = "T2"
        gridtxtpo2.TabNm = "TrnPurchaseOrder"
        gridtxtpo2.DbQuery = "select distinct T2 from TrnPurchaseOrder order by T2"

        gridtxtpo3.fieldnm = "T3"
        gridtxtpo3.TabNm = "TrnPurchaseOrder"
        gridtxtpo3.DbQuery = "select distinct T3 from TrnPurchaseOrder order by T3"

        gridtxtpo4.fieldnm = "T4"
        gridtxtpo4.TabNm = "TrnPurchaseOrder"
        gridtxtpo4.DbQuery = "select distinct T4 from TrnPurchaseOrder order by T4"

        gridtxtpo5.fieldnm = "T5"
        gridtxtpo5.TabNm = "TrnPurchaseOrder"
        gridtxtpo5.DbQuery = "select distinct T5 from TrnPurchaseOrder order by T5"

        gridtxtpo6.fieldnm = "T6"
        gridtxtpo6.TabNm = "TrnPurchaseOrder"
        gridtxtpo6.DbQuery = "select distinct T6 from TrnPurchaseOrder order by T6"

        gridtxtpo7.fieldnm = "T7"
        gridtxtpo7.TabNm = "TrnPurchaseOrder"
        gridtxtpo7.DbQuery = "select distinct T7 from TrnPurchaseOrder order by T7"

        gridtxtpo8.fieldnm = "T8"
        gridtxtpo8.TabNm = "TrnPurchaseOrder"
        gridtxtpo8.DbQuery = "select distinct T8 from TrnPurchaseOrder order by T8"

        gridtxtpo9.fieldnm = "T9"
        gridtxtpo9.TabNm = "TrnPurchaseOrder"
        gridtxtpo9.DbQuery = "select distinct T9 from TrnPurchaseOrder order by T9"

        gridtxtpo10.fieldnm = "T10"
        gridtxtpo10.TabNm = "TrnPurchaseOrder"
        gridtxtpo10.DbQuery = "select distinct T10 from TrnPurchaseOrder order by T10"

        LBLEFTemployeenm.Visible = False
        gridtxtemployee.Visible = False

        ' The default "False" leaves the box unchecked when the INI entry is missing; the string
        ' is converted for the comparison with True.
        sValue = INIRead(sPath, "chk", "printchk", "False")
        If sValue = True Then
            chksaveprint.Checked = True
        Else
            chksaveprint.Checked = False
        End If

        ' Both branches copy sValue into the combo box, so the saved PO type replaces the one
        ' FillPOType selected.
        sValue = INIRead(sPath, "PO_Type", "Type", "")
        If sValue = "Direct" Then
            cmbpotype.Text = "Direct"
        Else
            cmbpotype.Text = sValue
        End If
        ' Only administrators may type a PO number. Other users may change the date and number
        ' only when EnggOff is 1, and they never see the entry-number lookup.
        If ADminlog = False Then
            txtpono.ReadOnly = True
            If EnggOff = 1 Then
                mktextboxdt.ReadOnly = False
                dtpicker.Enabled = True
                txtpono.Enabled = True
            Else
                mktextboxdt.ReadOnly = True
                dtpicker.Enabled = False
                txtpono.Enabled = False
            End If
            gridtxtentno.Visible = False
        Else
            txtpono.ReadOnly = False
            mktextboxdt.ReadOnly = False
            dtpicker.Enabled = True
            txtpono.Enabled = True
        End If
        ' Runs last, so the rights decide the final Enabled state of the delete, print and save
        ' buttons.
        Call UserRights()

    End Sub

    Sub FillPOType()
        cmbpotype.Items.Clear()
        ' The Direct option is added only when this property's scalar equals 1; Indent is always
        ' added.
        str01 = "SELECT DISTINCT ProValN FROM MstProperty WHERE (ProForm = 'PO') AND (LEFT(ProDsp, 1) = 'L') AND (ProNm = 'PO_Direct') "
        If CmdExeScalar(str01, "") = 1 Then
            cmbpotype.Items.Add("Direct")
        End If
        cmbpotype.Items.Add("Indent")
        ' Index 0 is Direct when that option was added and Indent otherwise.
        cmbpotype.SelectedIndex = 0

    End Sub

    Sub AllHide()
        txtpocode.Hide()
        chksaveprint.Hide()
        gridtxtentno.Hide()
        Panel2.Hide()
        lblprint.Hide()
        cmbprint.Hide()
        ' Both branches hide the entry-number lookup.
        If ADminlog = False Then
            gridtxtentno.Visible = False
        Else
            gridtxtentno.Visible = False
        End If


    End Sub

    Sub AllShow()
        txtpocode.Show()
        chksaveprint.Show()
        gridtxtentno.Show()
        Panel2.Show()
        lblprint.Show()
        cmbprint.Show()
        ' Unlike AllHide, this reveals the entry-number lookup to administrators only.
        If ADminlog = False Then
            gridtxtentno.Visible = False
        Else
            gridtxtentno.Visible = True
        End If
    End Sub

    Sub UserRights()
        ' Get_Right fills URights for this menu item's tag in the current branch.
        Get_Right(UserCode, MDIParent1.PurchaseOrderToolStripMenuItem1.Tag, branch, 1, URights)
        Dim userrightstr = ""
        ' Each right held adds one letter in a fixed order; for example, Add, Edit and Print
        ' rights give "AEP".
        If URights.Add = 1 Then : userrightstr = userrightstr & "A" : End If
        If URights.Edit = 1 Then : userrightstr = userrightstr & "E" : End If
        If URights.Del = 1 Then : userrightstr = userrightstr & "D" : End If
        If URights.Fshow = 1 Then : userrightstr = userrightstr & "F" : End If
        If URights.VEIW = 1 Then : userrightstr = userrightstr & "V" : End If
        If URights.Printing = 1 Then : userrightstr = userrightstr & "P" : End If
        LblRight.Text = userrightstr

        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        ' Saving covers both new and edited orders, so the button stays enabled if either right is
        ' held.
        If URights.Edit = 0 And URights.Add = 0 Then                        'When Both Add and Edit Rights=0 Then Disable Save Button
            btnsave1.Enabled = False
        Else                                                                'Else Enable Save Button
            btnsave1.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Returns the ProValT caption stored under this name in PO_CONDITION, or an empty string when
    ''' no row exists.
    ''' </summary>
    Function changelabel(ByVal label As String) As String

        Dim labelstr As String = ""
        cmd = New SqlCommand("select ProValT from MstProperty where ProNm=@ProNm and ProForm ='PO_CONDITION'", cn)
        cmd.Parameters.AddWithValue("@ProNm", If(label, ""))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            labelstr = dr.GetString(0)
        End If
        cn.Close()

        Return labelstr

    End Function

    ''' <summary>
    ''' Sets the next PO number as the highest CdPoNo among committed rows (ISEDITDEL 'C') for the
    ''' series text and branch, plus one.
    ''' </summary>
    Sub fillsee()
        cn.Close()
        cmd = New SqlCommand("select max(CdPoNo) from TrnPurchaseOrder where Series=@Series AND TrnPurchaseOrder.ISEDITDEL='C' and TrnPurchaseOrder.Branchno=@Branchno", cn)
        cmd.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@Branchno", If(branchno, ""))
        cn.Open()
        dr = cmd.ExecuteReader
        ' MAX with no GROUP BY always returns exactly one row, which is NULL when nothing matches,
        ' so Read succeeds.
        If dr.Read Then
            ' Convert.ToString of DBNull gives an empty string rather than a space, so the
            ' IsDBNull test decides the NULL case. For a NULL the number starts at 1.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                ' GetInt64 expects a bigint column. cd is a String, so a maximum of 41 is stored
                ' as "41", then converted for the addition, giving "42" in the box.
                cd = dr.GetInt64(0)
                cd = cd + 1
                txtpono.Text = cd
            Else
                txtpono.Text = 1
            End If
        End If
        cn.Close()
    End Sub

    Sub clear()
        chkDeleteRow.Checked = False
        mktextboxdt.Enabled = True
        txtpomsf.Enabled = True
        chklistindentno.Enabled = True
        ' Resetting saveit to 0 means the next save starts from a new entry.
        saveit = 0
        ' Applies the same date-picker rule as load: always enabled for administrators, and for
        ' other users only when EnggOff is 1.
        If ADminlog = False Then
            If EnggOff = 1 Then
                dtpicker.Enabled = True
            Else
                dtpicker.Enabled = False
            End If
        Else
            dtpicker.Enabled = True
        End If
        txtrefno.Text = ""
        gridpartynm.TextBox1.Text = ""
        txtpomsf.Text = ""
        txtpomsf.Visible = False
        txtpomsf2.Text = ""
        txtpomsf2.Visible = False
        gridpartynm.gridvis()
        chklistindentno.Items.Clear()
        ' Each grid is shrunk to one row and then grown to two, which drops the old data rows and
        ' leaves one empty row below the header.
        msf.Rows = 1
        msf.Rows = 2
        msf2.Rows = 1
        msf2.Rows = 2
        MSF3.Rows = 1
        MSF3.Rows = 2
        gridtxtitemcode.Visible = False
        gridtxtitemcode.TextBox1.Text = ""
        gridtxtitemcode.gridvis()
        gridtxtitemname.TextBox1.Text = ""
        gridtxtitemname.gridvis()
        gridtxtitemname.Visible = False
        msf2.Visible = False
        MSF3.Visible = False
        cmbpotype.Focus()
        lblmode.Text = "INSERT MODE"
        cmbpotype.Enabled = True
        gridtxtseries.TextBox1.Enabled = True
        ' The series text is not cleared, so the next number is recomputed for the series still
        ' shown.
        Call fillsee()
        txtpono.Enabled = True
        txtdispamt.Text = ""
        txtdispamt.Visible = False
        lbltotal.Visible = False
        gridtxtpo1.TextBox1.Text = ""
        gridtxtpo1.gridvis()
        gridtxtpo2.TextBox1.Text = ""
        gridtxtpo2.gridvis()
        gridtxtpo3.TextBox1.Text = ""
        gridtxtpo3.gridvis()
        gridtxtpo4.TextBox1.Text = ""
        gridtxtpo4.gridvis()
        gridtxtpo5.TextBox1.Text = ""
        gridtxtpo5.gridvis()
        gridtxtpo6.TextBox1.Text = ""
        gridtxtpo6.gridvis()
        gridtxtpo7.TextBox1.Text = ""
        gridtxtpo7.gridvis()
        gridtxtpo8.TextBox1.Text = ""
        gridtxtpo8.gridvis()
        gridtxtpo9.TextBox1.Text = ""
        gridtxtpo9.gridvis()
        gridtxtpo10.TextBox1.Text = ""
        gridtxtpo10.gridvis()
        txtdesc.Text = ""
        LBLEFTINFO.Text = ""
        gridtxtdepartment.TextBox1.Text = ""
        gridtxtdepartment.gridvis()
        ' Runs after every field has been reset.
        Call codegenerate()
    End Sub

    Sub fillcomboprint(ByVal check As String)
        sql = "select ProValT from MstProperty where ProNm=@ProNm and ProForm='PO' and ProDsp='FT' "
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ProNm", If(check, ""))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' The stored print format is shown in upper case; when no row matches, the combo box
            ' keeps its current text.
            cmbprint.Text = dr.GetString(0).ToUpper
        End If
        cn.Close()
    End Sub

    Sub fillseries()
        Dim nextno As Integer = 0
        cn.Close()
        ' The default series comes from the PO_SERIES property. A stored single space shows as an
        ' empty series, and no row leaves the current text untouched.
        cmd = New SqlCommand("select Provalt from MstProperty where Proform='SERIES' AND ProNm='PO_SERIES'", cn)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                gridtxtseries.TextBox1.Text = dr.GetString(0)
                gridtxtseries.gridvis()
            Else
                gridtxtseries.TextBox1.Text = ""
                gridtxtseries.gridvis()
            End If
        End If
        cn.Close()
        ' Same next-number rule as fillsee, applied to the series just loaded; with no committed
        ' orders the number is 1.
        cmd = New SqlCommand("select max(CdPoNo) from TrnPurchaseOrder where Series=@Series AND TrnPurchaseOrder.ISEDITDEL='C' and TrnPurchaseOrder.Branchno=@Branchno", cn)
        cmd.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@Branchno", If(branchno, ""))
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                ' The bigint maximum is read into an Integer before one is added.
                nextno = dr.GetInt64(0)
                nextno = nextno + 1
                txtpono.Text = nextno
            Else
                txtpono.Text = 1
            End If
        End If
        cn.Close()
    End Sub

End Class
End Namespace
