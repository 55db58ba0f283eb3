' Prepares the purchase-order approval form when it opens. It hides the entry controls, runs an
' initial search on pending orders, and gives each lookup grid textbox the field, table and query
' its list comes from. It also marks orders that have no approval status as pending. The print
' checkbox and PO type are restored from an INI file, and editing access is set by ADminlog before
' UserRights is applied. AllHide and AllShow toggle the same set of entry controls, so the form
' opens in search mode.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports excel = Microsoft.Office.Interop.Excel
Imports System.Math
Imports Microsoft.VisualBasic.DateAndTime

Namespace Inventory
Partial Public Class Frm_ApprovePO
    Inherits System.Windows.Forms.Form

    Private Sub Frm_ApprovePO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim hexValue As Integer = Convert.ToInt32("c001", 16)

        ' Hides the entry controls first, so only the search panel shows while the form is being
        ' set up.
        AllHide()
        ' Columns 6 and 7 of MSF get zero width, so they stay in the grid but cannot be seen.
        MSF.set_ColWidth(6, 0)
        MSF.set_ColWidth(7, 0)
        condb()
        ServerDate()
        CenterForm(Me)


        maipanel.Visible = False
        panelsearch.Top = 33
        panelsearch.Left = 3
        panelsearch.Show()
        SetFromToDate()
        ' searching is called while the date filter is unchecked and the status is "Pending". The
        ' list it builds therefore comes from the status filter alone. The date checkbox and
        ' pickers are switched on only afterwards.
        cmbrecords.Text = "Pending"
        chkdatewise.Checked = False
        searching()

        lbltitle.Visible = False
        lblsearch.Visible = True
        chkdatewise.Checked = True
        dtpickerto.Enabled = True
        dtprickerfrom.Enabled = True

        showornot()

        codegenerate()
        fillcomboprint("Print_Format")
        ' Direct orders take a department, while every other type chooses from the indent number
        ' list instead.
        If cmbpotype.Text = "Direct" Then
            lbldepart.Visible = True
            gridtxtdepartment.Visible = True
            chklistindentno.Visible = False
        Else
            lbldepart.Visible = False
            gridtxtdepartment.Visible = False
            chklistindentno.Visible = True
        End If

        ' Each lookup grid needs three settings: fieldnm is the column it reads, TabNm is the
        ' table, and DbQuery is the statement that fills its list.
        gridpartynm.fieldnm = "LedNme"
        gridpartynm.TabNm = "MstLedger"
        gridpartynm.DbQuery = "Select LedNme from MstLedger where approve='1' order by LedNme"
        gridtxtentno.DbQuery = "select EntNo from TrnPurchaseOrder order by EntNo"
        gridtxtentno.TabNm = "TrnPurchaseOrder"
        gridtxtentno.fieldnm = "EntNo"
        gridtxtseries.fieldnm = "Series"
        gridtxtseries.TabNm = "TrnPurchaseOrder"
        ' branchno is joined into the query text, so the series list holds only the series used by
        ' the current branch.
        gridtxtseries.DbQuery = "Select Distinct Series from TrnPurchaseOrder where TrnPurchaseOrder.Branchno='" & branchno & "' order by series"


        gridsearchpartynm.fieldnm = "LedNmE"
        gridsearchpartynm.TabNm = "MstLedger"
        gridsearchpartynm.DbQuery = "SELECT DISTINCT dbo.MstLedger.LedNmE FROM dbo.TrnPurchaseOrder INNER JOIN dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed order by dbo.MstLedger.LedNmE"
        gridtxtitemcode.fieldnm = "ItemNo"
        gridtxtitemcode.TabNm = "MstItm"
        ' The item code query is built once, here, from whatever TextBox1 holds at load time.
        ' Single quotes are doubled so that an apostrophe stays inside the LIKE literal; for
        ' example, O'Ring becomes O''Ring%.
        gridtxtitemcode.DbQuery = "select ItemNo from MstItm where ChkActInact=0  and MstItm.Approve='1' and ItemNo like '" & Replace(gridtxtitemcode.TextBox1.Text, "'", "''") & "%' and dbo.MstItm.Data='ITM' order by ItemNo"
        gridtxtitemname.fieldnm = "ItemNmE"
        gridtxtitemname.TabNm = "MstItm"
        gridtxtitemname.DbQuery = "select ItemNme from MstItm where ChkActInact=0  and MstItm.Approve='1' and dbo.MstItm.Data='ITM' order by ItemNmE"
        gridtxtdepartment.TabNm = "MstGen"
        gridtxtdepartment.fieldnm = "name"
        gridtxtdepartment.DbQuery = "select DISTINCT name from mstgen where mstname='DEPARTMENT' and name<>'NONE' order by name"

        gridtxtappby.DbQuery = "select empnm from MstEmp where status= 'Y' order by EmpNm"
        gridtxtappby.fieldnm = "empnm"
        gridtxtappby.TabNm = "MstEmp"
        ' Each inner TextBox1 is widened to the width of its grid control, so the text area fills
        ' the control.
        gridtxtappby.TextBox1.Width = gridtxtappby.Width
        gridpartynm.TextBox1.Width = gridpartynm.Width
        gridtxtdepartment.TextBox1.Width = gridtxtdepartment.Width
        gridtxtemployee.TextBox1.Width = gridtxtemployee.Width
        gridtxtentno.TextBox1.Width = gridtxtentno.Width
        gridtxtpo1.TextBox1.Width = gridtxtpo1.Width
        gridtxtpo2.TextBox1.Width = gridtxtpo2.Width
        gridtxtpo3.TextBox1.Width = gridtxtpo3.Width
        gridtxtpo4.TextBox1.Width = gridtxtpo4.Width
        gridtxtpo5.TextBox1.Width = gridtxtpo5.Width
        gridtxtpo6.TextBox1.Width = gridtxtpo6.Width
        gridtxtpo7.TextBox1.Width = gridtxtpo7.Width
        gridtxtpo8.TextBox1.Width = gridtxtpo8.Width
        gridtxtpo9.TextBox1.Width = gridtxtpo9.Width
        gridtxtpo10.TextBox1.Width = gridtxtpo10.Width
        fillseries()

        rbdtnitemnm.Checked = True
        txtpomsf.Visible = False
        mktextboxdt.Text = Convert.ToString(ServerDateTime)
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


        ' changelabel is called twice for each key. A label keeps its designer caption whenever
        ' the lookup returns an empty string.
        If changelabel("PO_1") <> "" Then lblpo1.Text = changelabel("PO_1")
        If changelabel("PO_2") <> "" Then lblpo2.Text = changelabel("PO_2")
        If changelabel("PO_3") <> "" Then lblpo3.Text = changelabel("PO_3")
        If changelabel("PO_4") <> "" Then lblpo4.Text = changelabel("PO_4")
        If changelabel("PO_5") <> "" Then lblpo5.Text = changelabel("PO_5")
        If changelabel("PO_6") <> "" Then lblpo6.Text = changelabel("PO_6")
        If changelabel("PO_7") <> "" Then lblpo7.Text = changelabel("PO_7")
        If changelabel("PO_8") <> "" Then lblpo8.Text = changelabel("PO_8")
        If changelabel("PO_9") <> "" Then lblpo9.Text = changelabel("PO_9")
        If changelabel("PO_10") <> "" Then lblpo10.Text = changelabel("PO_10")
        ' Each of the custom PO fields T1 to T10 lists the distinct values already stored in that
        ' column of TrnPurchaseOrder.
        gridtxtpo1.fieldnm = "T1"
        gridtxtpo1.TabNm = "TrnPurchaseOrder"
        gridtxtpo1.DbQuery = "select distinct T1 from TrnPurchaseOrder order by t1"
        gridtxtpo2.fieldnm = "T2"
        gridtxtpo2.TabNm = "TrnPurchaseOrder"
        gridtxtpo2.DbQuery = "select distinct T2 from TrnPurchaseOrder order by t2"
        gridtxtpo3.fieldnm = "T3"
        gridtxtpo3.TabNm = "TrnPurchaseOrder"
        gridtxtpo3.DbQuery = "select distinct T3 from TrnPurchaseOrder order by t3"
        gridtxtpo4.fieldnm = "T4"
        gridtxtpo4.TabNm = "TrnPurchaseOrder"
        gridtxtpo4.DbQuery = "select distinct T4 from TrnPurchaseOrder order by t4"
        gridtxtpo5.fieldnm = "T5"
        gridtxtpo5.TabNm = "TrnPurchaseOrder"
        gridtxtpo5.DbQuery = "select distinct T5 from TrnPurchaseOrder order by t5"
        gridtxtpo6.fieldnm = "T6"
        gridtxtpo6.TabNm = "TrnPurchaseOrder"
        gridtxtpo6.DbQuery = "select distinct T6 from TrnPurchaseOrder order by t6"
        gridtxtpo7.fieldnm = "T7"
        gridtxtpo7.TabNm = "TrnPurchaseOrder"
        gridtxtpo7.DbQuery = "select distinct T7 from TrnPurchaseOrder order by t7"
        gridtxtpo8.fieldnm = "T8"
        gridtxtpo8.TabNm = "TrnPurchaseOrder"
        gridtxtpo8.DbQuery = "select distinct T8 from TrnPurchaseOrder order by t8"
        gridtxtpo9.fieldnm = "T9"
        gridtxtpo9.TabNm = "TrnPurchaseOrder"
        gridtxtpo9.DbQuery = "select distinct T9 from TrnPurchaseOrder order by t9"
        gridtxtpo10.fieldnm = "T10"
        gridtxtpo10.TabNm = "TrnPurchaseOrder"
        gridtxtpo10.DbQuery = "select distinct T10 from TrnPurchaseOrder order by t10"
        ' Orders whose ApproveStatus is null or empty are set to 'P', so they carry the same value
        ' as other pending orders.
        sql = "Update TrnPurchaseOrder set ApproveStatus='P' Where ApproveStatus is null or ApproveStatus = ''"
        cn1.Execute(sql)
        LBLEFTemployeenm.Visible = False
        gridtxtemployee.TextBox1.Visible = False
        gridtxtemployee.Visible = False


        ' The stored text is used directly as the If condition, so VB must convert it to a
        ' Boolean. "True" and "False" convert, but any other text fails to convert.
        sValue = INIRead(sPath, "chk", "printchk", "False")

        If sValue Then
            chksaveprint.Checked = True
        Else
            chksaveprint.Checked = False
        End If
        ' cmbpotype takes the stored PO type, and an absent key gives an empty string.
        sValue = INIRead(sPath, "PO_Type", "Type", "")
        If sValue = "Direct" Then
            cmbpotype.Text = "Direct"
        Else
            cmbpotype.Text = sValue
        End If


        ' Users who are not administrators cannot edit the PO number or date, and they cannot see
        ' the entry number lookup.
        If ADminlog = False Then
            txtpono.ReadOnly = True
            mktextboxdt.ReadOnly = True
            dtpicker.Enabled = False
            gridtxtentno.Visible = False
        Else
            txtpono.ReadOnly = False
            mktextboxdt.ReadOnly = False
            dtpicker.Enabled = True
        End If

        ' UserRights runs last, so its settings follow every visibility and enable setting made
        ' above.
        UserRights()

    End Sub

    ''' <summary>
    ''' Hides the entry controls. gridtxtentno ends up hidden whatever the value of ADminlog.
    ''' </summary>
    Sub AllHide()
        txtpocode.Hide()
        chksaveprint.Hide()
        gridtxtentno.Hide()
        Panel2.Hide()
        lblprint.Hide()
        cmbprint.Hide()
        lblapproveddt.Hide()
        dtpickerapproveddt.Hide()
        If ADminlog = False Then
            gridtxtentno.Visible = False
        Else
            gridtxtentno.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Shows the same controls that AllHide hides, but gridtxtentno stays visible only when
    ''' ADminlog is True.
    ''' </summary>
    Sub AllShow()
        txtpocode.Show()
        chksaveprint.Show()
        gridtxtentno.Show()
        Panel2.Show()
        lblprint.Show()
        cmbprint.Show()
        lblapproveddt.Show()
        dtpickerapproveddt.Show()
        If ADminlog = False Then
            gridtxtentno.Visible = False
        Else
            gridtxtentno.Visible = True
        End If

    End Sub

End Class

End Namespace
