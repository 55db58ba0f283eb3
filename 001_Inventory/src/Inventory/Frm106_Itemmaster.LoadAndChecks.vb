' Loads, filters and validates the item master form. On load it reads stored properties to set the
' SMS-approval, item-approval and rate-approval flags, then shapes the form by the menu tag: 104
' leaves the normal layout, 116 shows item approval and 118 shows rate approval. It also wires the
' lookup queries, fills the item grid and applies the user's rights. In the two approval modes it
' then disables the inputs. The grid fill methods reload dgvitem from MstItm or from pending rate
' rows into the class-level datasets. The check functions are meant to run before a save: each
' stops at the first bad value, shows a message, focuses the field and returns False.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Imports ADODB
Imports System.Data.OleDb
Imports System.Math
Imports System.Text

Namespace Inventory
Partial Public Class Frm106_Itemmaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled by fillgrid and fillgrid1; Reset clears both tables and schema before each fill, so
    ''' Tables(0) is always the latest query.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Backs fillgrid2 together with DTV, which sorts it by item name.
    ''' </summary>
    Dim DTS As New DataSet
    Dim DTV As New DataView
    Dim g As Integer = 0
    Dim v As Integer = 1
    ''' <summary>
    ''' Set in Load from the APPROVE_ITEM property; True only when that property compares equal to
    ''' 1.
    ''' </summary>
    Dim IsApproveItem As Boolean = False
    ''' <summary>
    ''' Set in Load from the APPROVE_RATE property; when True, Load locks the reorder level and rate
    ''' boxes.
    ''' </summary>
    Dim IsApproveRate As Boolean = False
    Dim Itm_STRING As String = ""
    Dim SMS_String As String = ""
    Dim chkSendSMS As String = ""
    Dim SMSApprovalName As String = ""
    ''' <summary>
    ''' Holds at most one row, the approver picked by the TOP 1 query in Load, and only when SMS
    ''' approval is on and its database exists.
    ''' </summary>
    Dim SMSApproval As New DataSet
    ''' <summary>
    ''' Starts True only when the AppItem_Through_SMS property equals 1, and drops back to False if
    ''' the SMS001 database is missing.
    ''' </summary>
    Dim ApproveThroughSMS As Boolean = False
    Dim entno As String = ""
    Dim SMSMobileNumber As String = ""

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent so that the designer-created controls already exist when
        ' frmset receives the form.
        frmset(Me)
    End Sub

#Region "Load"
    Private Sub Itemmaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iDefault As String = ""
        ' The returned string is compared with the number 1, so a stored "1" turns the feature on
        ' and any other value turns it off.
        iDefault = Get_Property("AppItem_Through_SMS", "Item", "0")
        If iDefault = 1 Then
            Dim dr As SqlDataReader
            Dim da As SqlDataAdapter
            ApproveThroughSMS = True
            ' Looks the database up in the server catalog; an empty result means SMS approval
            ' cannot run, so the sendsms option is hidden and unchecked.
            sql = "select name from master.dbo.sysdatabases where name='SMS001'"
            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.HasRows = False Then
                MsgBox("Database 'SMS001' Not Found , So, SMS Send Utility Not Work", , MsgTitle)
                ApproveThroughSMS = False
                sendsms.Visible = False
                sendsms.Checked = False
            Else
                cn.Close()
                ' Chooses one user who has add and show rights on menu 116, taking the lowest
                ' POAppLim because of the ascending order and TOP 1.
                sql = "SELECT  TOP 1 U.UserID, M.UserNm, U.POAppLim, M.Mobile FROM  URights U INNER JOIN MstAddUser M ON U.UserID = M.CdUser WHERE (U.MenuID = 116) AND (U.UAdd = 1) AND (U.Fshow = 1) ORDER BY U.POAppLim"
                cmd = New SqlCommand(sql, cn)
                cn.Close()
                cn.Open()
                da = New SqlDataAdapter(sql, cn)
                da.Fill(SMSApproval)
                cn.Close()
            End If
        Else
            ApproveThroughSMS = False
            sendsms.Visible = False
            sendsms.Checked = False
        End If
        ' The new-rate fields start hidden, and only the 118 branch below shows them, while that
        ' branch hides the drawing number instead.
        lblNewMinRate.Visible = False
        lblNewMaxRate.Visible = False
        txtNewMinRate.Visible = False
        txtNewMaxRate.Visible = False
        lbldrawingno.Visible = True
        txtdrawingno.Visible = True

        ' The tag selects the form's mode: 116 retitles the form for item approval and shows the
        ' Approved/Pending filter cmbAPA, and 118 retitles it for rate approval and blocks new
        ' entries.
        If MenuItm.Tag = "104" Then
            cmbAPA.Visible = False
        ElseIf MenuItm.Tag = "116" Then
            lbltitle.Text = "APPROVE ITEM"
            cmbAPA.Visible = True
        ElseIf MenuItm.Tag = "118" Then
            lbltitle.Text = "APPROVE ITEM RATE"
            cmbAPA.Visible = False
            btnnew1.Enabled = False
            lblNewMinRate.Visible = True
            lblNewMaxRate.Visible = True
            txtNewMinRate.Visible = True
            txtNewMaxRate.Visible = True
            lbldrawingno.Visible = False
            txtdrawingno.Visible = False
        End If

        Dim sChk As String
        sChk = Get_Property("APPROVE_ITEM", "ITEM", "0")
        ' Same string-to-number comparison as above: "1" sets the flag and anything else clears
        ' it.
        If sChk = 1 Then
            IsApproveItem = True
        Else
            IsApproveItem = False
        End If

        Dim sChkApprovalrate As String
        sChkApprovalrate = Get_Property("APPROVE_RATE", "ITEM", "0")
        If sChkApprovalrate = 1 Then
            IsApproveRate = True
        Else
            IsApproveRate = False
        End If

        ' The product group and purchase unit lookups are hidden but still get their queries and
        ' field names further down.
        lblprodgrp.Hide()
        Gridtxtprodgrp.Hide()
        Gridtxtprodgrp.TextBox1.Hide()
        txtprodunit.Hide()

        Gridtxtpurchaseunit.Hide()
        lblpurcahseunit.Hide()
        Gridtxtpurchaseunit.TextBox1.Hide()

        ' Needs at least one item in each quantity combo, or Items(0) throws.
        cmbpoqty.Text = cmbpoqty.Items(0).ToString
        txtpoqty.Text = "0.00"
        cmbinwardqty.Text = cmbinwardqty.Items(0).ToString
        txtinwardqty.Text = "0.00"
        Atxtset.Visible = False

        condb()

        lblmode.BackColor = lbltitle.BackColor

        ServerDate()

        fillitemcategory()
        Panel1.Visible = False

        ' Reads the engineering property; only when a row exists is enggoff reassigned, so with no
        ' row it keeps whatever value it already had.
        sql = "Select ProValN FROM MstProperty WHERE ProForm = 'windows' AND ProNm = 'engineering' and ProDsp='LN'"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' The value is read as a double and converted to Int16, so 0.4 becomes 0 and shows the
            ' maximum-quantity check box.
            enggoff = Convert.ToInt16(dr.GetDouble(0))
        End If
        If enggoff = 0 Then
            chkMaxQty.Visible = True
            chkMaxQty.Enabled = True
        End If
        cn.Close()

        ' Replaces null quantities with 0 every time the form opens, so later reads of POQty and
        ' InwardQty get a number instead of null.
        cn1.Execute("Update MstItm set POQty=0 where poqty is null")
        cn1.Execute("Update MstItm set InwardQty=0 where InwardQty is null")

        ' Each lookup query matches names that begin with the typed text (the trailing %) and
        ' doubles apostrophes so a name such as O'Neil stays a valid literal. TOP 100 limits the
        ' rows returned.
        Gridtxt1.DbQuery = "select TOP 100 Name,MstID from MstGen where MstName ='ITEM GROUP' and Name like '" + Gridtxt1.TextBox1.Text.Replace("'", "''") + "%' order by Name"
        Gridtxtbrand.DbQuery = "select TOP 100 Name,MstID from MstGen where MstName='COMPANY NAME' and Name like '" + Gridtxtbrand.TextBox1.Text.Replace("'", "''") + "%' order by Name"
        Gridtxtprodgrp.DbQuery = "select TOP 100 Name,MstID from MstGen where MstName='PRODUCT GROUP' and Name like '" + Gridtxtprodgrp.TextBox1.Text.Replace("'", "''") + "%' order by Name"
        Gridtxtloc.DbQuery = "select TOP 100 Name,MstID from MstGen where MstName='LOCATION' and Name like '" + Gridtxtloc.TextBox1.Text.Replace("'", "''") + "%' order by Name"
        Gridtxtdept.DbQuery = "select TOP 100 Name,MstID from MstGen where MstName='DEPARTMENT' and Name like '" + Gridtxtdept.TextBox1.Text.Replace("'", "''") + "%' order by Name"
        Gridtxttaxgrp.DbQuery = "select top 100 TaxNme,cdtax from MstTax where TaxNme like '" + Gridtxttaxgrp.TextBox1.Text.Replace("'", "''") + "%' order by Taxnme"
        gridtxtalternativeitem.DbQuery = "select ItemNmE,CdItem From MstItm where ItemNmE like '" + gridtxtalternativeitem.TextBox1.Text.Replace("'", "''") + "%' order by ItemNmE"
        Atxtset.DbQuery = "select LedNme,CdLed from MstLedger where approve='1' and LedNme like '" + Atxtset.TextBox1.Text.Replace("'", "''") + "%' order by LedNmE"
        Gridtxtpurchaseunit.DbQuery = "Select Name,MstId from MstGen where MstName='UNIT' order by Name"
        combounit.DbQuery = "Select Name,MstId from MstGen where MstName='UNIT' order by Name"
        Gridtxtnewitemno.DbQuery = "SELECT ItemNo FROM MstItm where itemno like '" + Gridtxtnewitemno.TextBox1.Text.Replace("'", "''") + "%'"
        ' fieldnm and TabNm name the column and table that the lookup works with; they must match
        ' the column selected in DbQuery.
        Gridtxtnewitemno.fieldnm = "ItemNo"
        Gridtxtnewitemno.TabNm = "MstItm"
        Gridtxtnewitemname.DbQuery = "SELECT ItemNmE FROM MstItm where ItemNmE like '" + Gridtxtnewitemname.TextBox1.Text.Replace("'", "''") + "%'"
        Gridtxtnewitemname.fieldnm = "ItemNmE"
        Gridtxtnewitemname.TabNm = "MstItm"
        Me.BackColor = bkgcolor
        flnme = True
        flnmg = True
        flitno = True
        ' Each fieldnm repeats the first column of its lookup's DbQuery above.
        Gridtxt1.fieldnm = "Name"
        Gridtxtbrand.fieldnm = "Name"
        Gridtxtprodgrp.fieldnm = "Name"
        Gridtxtloc.fieldnm = "Name"
        Gridtxtdept.fieldnm = "Name"
        Gridtxttaxgrp.fieldnm = "TaxNme"
        gridtxtalternativeitem.fieldnm = "ItemNmE"
        Atxtset.fieldnm = "LedNme"
        Gridtxtpurchaseunit.fieldnm = "Name"
        combounit.fieldnm = "Name"

        CenterForm(Me)
        fillgrid()

        cbdisc.SelectedIndex = 0
        ' Both combos need at least one item; cmbitemcategory is filled by fillitemcategory
        ' earlier in this method, so an empty ITEM CATEGORY list would make this line throw.
        cmbitemcategory.SelectedIndex = 0

        ' The code box is seeded from getcode as the form opens in insert mode.
        txtcode.Text = Convert.ToString(getcode())

        lblmode.Text = "INSERT MODE"
        dgvitem.BackgroundColor = lbox
        ' Non-admin users cannot rename items or change the PO and inward quantity settings.
        If Not ADminlog Then
            BtnTranItmNm.Visible = False
            Panel1.Visible = False
            cmbpoqty.Enabled = False
            txtpoqty.Enabled = False
            cmbinwardqty.Enabled = False
            txtinwardqty.Enabled = False
        Else
            BtnTranItmNm.Visible = True
        End If

        ' Loads this user's rights for the current menu and branch into URights before the buttons
        ' are set from it.
        Get_Right(UserCode, MenuItm.Tag, branch, 1, URights)
        ' Builds a short rights summary; for example Add=1, Edit=1, Fshow=1 and the rest 0 gives
        ' "AEF".
        Dim RStr As String = ""
        If URights.Add = 1 Then RStr += "A"
        If URights.Edit = 1 Then RStr += "E"
        If URights.Del = 1 Then RStr += "D"
        If URights.Fshow = 1 Then RStr += "F"
        If URights.VEIW = 1 Then RStr += "V"
        If URights.Printing = 1 Then RStr += "P"
        LblRight.Text = RStr
        cmbitemcategory.Font = New System.Drawing.Font("Arial", 9.25, System.Drawing.FontStyle.Regular)

        btndelete1.Enabled = IIf(URights.Del = 0, False, True)

        ' Save stays enabled if the user may either add or edit; only when both are 0 is it
        ' disabled.
        If URights.Edit = 0 And URights.Add = 0 Then btnsave1.Enabled = False Else btnsave1.Enabled = True

        btnnew1.Focus()
        If IsApproveRate = True Then
            txtreorderlvl.Enabled = False
            txtrate.Enabled = False
        Else
            txtreorderlvl.Enabled = True
            txtrate.Enabled = True
        End If
        ' Plain entry mode stops here, so only the 116 and 118 approval modes reach the disabling
        ' loop below.
        If MenuItm.Tag = "104" Then
            Exit Sub
        End If

        Me.txtNewMinRate.BackColor = System.Drawing.Color.Khaki
        Me.txtNewMaxRate.BackColor = System.Drawing.Color.Khaki

        ' Walks the control tree and disables text boxes, combos, check boxes and gridtxt1
        ' lookups. At the second and third levels cmbAPA and txtitemnamee are skipped, so the
        ' approval filter and the item name stay usable.
        For Each ctrl As Control In Me.Controls
            If TypeOf (ctrl) Is TextBox Or TypeOf (ctrl) Is ComboBox Or TypeOf (ctrl) Is CheckBox Or TypeOf (ctrl) Is gridtxt1 Then
                ctrl.Enabled = False
            ElseIf TypeOf (ctrl) Is Panel Or TypeOf (ctrl) Is TabControl Then
                For Each ctrl1 As Control In ctrl.Controls
                    ' At this level buttons are disabled too, unlike at the top level.
                    If TypeOf (ctrl1) Is TextBox Or TypeOf (ctrl1) Is ComboBox Or TypeOf (ctrl1) Is CheckBox Or TypeOf (ctrl1) Is Button Or TypeOf (ctrl1) Is gridtxt1 Then
                        If ctrl1.Name = "cmbAPA" Or ctrl1.Name = "txtitemnamee" Then Continue For
                        ctrl1.Enabled = False
                    ElseIf TypeOf (ctrl) Is Panel Or TypeOf (ctrl) Is TabControl Then
                        For Each ctrl2 As Control In ctrl.Controls
                            If TypeOf (ctrl2) Is TextBox Or TypeOf (ctrl2) Is ComboBox Or TypeOf (ctrl2) Is CheckBox Or TypeOf (ctrl2) Is gridtxt1 Then
                                If ctrl2.Name = "cmbAPA" Or ctrl2.Name = "txtitemnamee" Then Continue For

                                ctrl2.Enabled = False
                            ElseIf TypeOf (ctrl2) Is Panel Or TypeOf (ctrl2) Is TabControl Then
                                For Each ctrl3 As Control In ctrl2.Controls
                                    If TypeOf (ctrl3) Is TextBox Or TypeOf (ctrl3) Is ComboBox Or TypeOf (ctrl3) Is CheckBox Or TypeOf (ctrl3) Is gridtxt1 Then
                                        ctrl3.Enabled = False
                                    ElseIf TypeOf (ctrl3) Is Panel Or TypeOf (ctrl3) Is TabControl Then
                                        For Each ctrl4 As Control In ctrl3.Controls
                                            If TypeOf (ctrl4) Is TextBox Or TypeOf (ctrl4) Is ComboBox Or TypeOf (ctrl4) Is CheckBox Or TypeOf (ctrl4) Is Button Or TypeOf (ctrl4) Is gridtxt1 Then
                                                ctrl4.Enabled = False
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Next

    End Sub
#End Region

#Region "Load_Event"
    Private Sub fillitemcategory()
        ' Appends to the existing items without clearing them, so a second call would list each
        ' category twice; Load calls it once.
        sql = "select Name from MstGen Where MstName='ITEM CATEGORY' order by Name"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        While dr.Read
            cmbitemcategory.Items.Add(dr.GetString(0))
        End While
        cn.Close()
    End Sub
#End Region

#Region "SET TEXTBOX"
    Private Sub SetATextBox()
        ' The grid's cell position and size are divided by 15 before use; for example a CellLeft
        ' of 1500 places the lookup 100 units right of the grid's left edge.
        Atxtset.Left = MSF.Left + MSF.CellLeft / 15
        Atxtset.Top = MSF.Top + MSF.CellTop / 15
        Atxtset.Height = MSF.CellHeight / 15
        Atxtset.Width = MSF.CellWidth / 15
        Atxtset.Visible = True
        Atxtset.Focus()
        ' Copies the current cell text into the lookup. The keys then send Home and Shift+End,
        ' which select all of that text so that typing replaces it.
        Atxtset.TextBox1.Text = MSF.Text
        SendKeys.Send("{Home}+{End}")
    End Sub
#End Region

#Region "Sub_Event"
    Private Sub cmbAPA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbAPA.KeyPress
        ' Enter moves the user from the approval filter straight into the item grid.
        If e.KeyChar = ChrW(Keys.Enter) Then dgvitem.Focus()
    End Sub
#End Region

#Region "Dropdown_Event"
    Private Sub cmbAPA_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAPA.SelectedIndexChanged
        ' Each change of the Approved/Pending filter reruns fillgrid, which rebuilds the query and
        ' sets the save and delete buttons for the new filter.
        fillgrid()
    End Sub
#End Region

#Region "Function"
    Private Sub fillgrid()
        ' Marks stored as 'A' are turned into 1 first, so the Approved and Pending filters below
        ' treat them as approved.
        cn1.Execute("Update Mstitm set approve=1 where approve='A'")
        ds.Reset()
        dgvitem.DataSource = Nothing
        If MenuItm.Tag = "104" Then
            sql = "select ItemNo,ItemNme,cditem from MstItm where Data='ITM' order by itemno,itemnme"
        ElseIf MenuItm.Tag = "116" Then
            Get_Right(UserCode, MenuItm.Tag, branch, 1, URights)
            ' In approval mode, Approved rows allow delete and save by the user's rights, Pending
            ' rows allow only save, and any other filter text lists every item with both buttons
            ' off.
            If cmbAPA.Text = "Approved" Then
                sql = "select ItemNo,ItemNme ,cditem from MstItm where Approve=1 and Data='ITM'order by ItemNme "
                btndelete1.Enabled = IIf(URights.Del = "1", True, False)
                btnsave1.Enabled = IIf(URights.Add = "1", True, False)
            ElseIf cmbAPA.Text = "Pending" Then
                sql = "select ItemNo,ItemNme,cditem  from MstItm where isnull(Approve,0)<>1  and   Data='ITM' order by ItemNme "
                btndelete1.Enabled = False
                btnsave1.Enabled = IIf(URights.Add = "1", True, False)
            Else
                btndelete1.Enabled = False
                btnsave1.Enabled = False
                sql = "select ItemNo,ItemNme ,cditem  from MstItm Where Data='ITM' order by ItemNme "
            End If
        ElseIf MenuItm.Tag = "118" Then
            Get_Right(UserCode, MenuItm.Tag, branch, 1, URights)
            ' In rate-approval mode the grid lists pending ('P') rate requests, and only for items
            ' that are themselves approved. CdItem lands in column 2, like cditem in the other
            ' queries, so the same hide below applies.
            sql = "SELECT  TrnItemRate.ItDate AS Date, MstItm.ItemNmE ,MstItm.CdItem, TrnItemRate.MinRate AS [Min. Rate],TrnItemRate.MaxRate AS [Max. Rate], MstAddUser.UserNm AS [User Name],TrnItemRate.Entno FROM TrnItemRate INNER JOIN MstItm ON TrnItemRate.CdItem = MstItm.CdItem INNER JOIN MstAddUser ON TrnItemRate.CdUser = MstAddUser.CdUser where Data='ITM' and  TrnItemRate.Approve='P' AND (MstItm.Approve = '1') order by itemnme"
            btndelete1.Enabled = False
        Else
            sql = "select ItemNo,ItemNme,cditem from MstItm where Data='ITM' order by itemno,itemnme"
        End If
        da = New SqlDataAdapter(sql, cn)
        cn.Close()
        cn.Open()
        da.Fill(ds, "MstItm")
        dgvitem.DataSource = ds.Tables(0)
        ' Column 1 is the item name in every query above, and column 2, the item code, is kept
        ' hidden but still readable from the row.
        dgvitem.Columns(1).Width = 250
        cn.Close()
        dgvitem.Columns(2).Visible = False

    End Sub

    Private Sub fillgrid2()
        ' Clearing both rows and tables lets Fill build a fresh table 0 instead of adding to the
        ' old one.
        DTS.Clear()
        DTS.Tables.Clear()
        dgvitem.DataSource = ""
        Dim da As SqlDataAdapter = New SqlDataAdapter("select ItemNo,ItemNme,cditem from MstItm where Data='ITM' order by itemno,itemnme", cn)
        cn.Close()
        cn.Open()
        da.Fill(DTS)
        ' The grid binds to the sorted view, so rows appear in ItemNme order even though the query
        ' orders by item number first.
        DTV.Table = DTS.Tables(0)
        DTV.Sort = "ItemNme"
        dgvitem.DataSource = DTV
        cn.Close()
        ' Scrolls back to the top; this needs the query to return at least one row.
        dgvitem.FirstDisplayedScrollingRowIndex = 0
        ' CRM gets the binding manager for the same view, so position changes made through it
        ' follow the sorted rows shown in the grid.
        CRM = Me.BindingContext(DTV)
    End Sub

    ''' <summary>
    ''' Reloads the full item list and reselects the row at ind; ind must be less than the row
    ''' count, or Rows(ind) throws.
    ''' </summary>
    Private Sub fillgrid1(ByVal ind As Integer)
        ds.Reset()
        da = New SqlDataAdapter("select ItemNo,ItemNme,cditem from MstItm where Data='ITM' order by itemno,itemnme", cn)
        cn.Close()
        cn.Open()
        da.Fill(ds, "MstItm")
        dgvitem.DataSource = ds.Tables(0)
        dgvitem.Columns(1).Width = 250
        cn.Close()
        dgvitem.Columns(2).Visible = False
        dgvitem.Rows(ind).Selected = True
    End Sub

    ''' <summary>
    ''' Validates every lookup by exact name against its master table. An empty field passes, except
    ''' department, which is required and also may not be "NONE" in any letter case. The first
    ''' failure shows its message, focuses that field and returns False.
    ''' </summary>
    Private Function chkmaster() As Boolean
        Dim dr As SqlDataReader
        If Gridtxt1.TextBox1.Text <> "" Then
            cmd = New SqlCommand("select Name from MstGen where MstName='ITEM GROUP' and Name=@Name", cn)
            cmd.Parameters.AddWithValue("@Name", Gridtxt1.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            ' HasRows is enough here, because only the existence of a matching name matters, not
            ' its value.
            If dr.HasRows = False Then
                cn.Close()
                MsgBox("Invalid Item Group", , MsgTitle)
                Gridtxt1.TextBox1.Focus()
                Return False
            Else
                cn.Close()
                chkmaster = True
            End If
        Else
            chkmaster = True
        End If
        If Not Gridtxtbrand.TextBox1.Text = "" Then
            cmd = New SqlCommand("select Name from MstGen where MstName='COMPANY NAME' and Name=@Name", cn)
            cmd.Parameters.AddWithValue("@Name", Gridtxtbrand.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.HasRows = False Then
                cn.Close()
                MsgBox("Invalid Brand Name", , MsgTitle)
                Gridtxtbrand.TextBox1.Focus()
                Return False
            Else
                cn.Close()
                chkmaster = True
            End If
        Else
            chkmaster = True
        End If

        If Not Gridtxttaxgrp.TextBox1.Text = "" Then
            cmd = New SqlCommand("select TaxNme from MstTax where TaxNme=@TaxNme", cn)
            cmd.Parameters.AddWithValue("@TaxNme", Gridtxttaxgrp.TextBox1.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.HasRows = False Then
                cn.Close()
                MsgBox("Invalid Tax Name", , MsgTitle)
                Gridtxttaxgrp.TextBox1.Focus()
                Return False
            Else
                cn.Close()
                chkmaster = True
            End If
        Else
            chkmaster = True
        End If


        If Gridtxtprodgrp.TextBox1.Text <> "" Then
            cmd = New SqlCommand("select Name from MstGen where MstName='PRODUCT GROUP' and Name=@Name", cn)
            cmd.Parameters.AddWithValue("@Name", Gridtxtprodgrp.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.HasRows = False Then
                cn.Close()
                MsgBox("Invalid Product Group", , MsgTitle)
                Gridtxtprodgrp.TextBox1.Focus()
                Return False
            Else
                cn.Close()
                chkmaster = True
            End If
        Else
            chkmaster = True
        End If

        If Gridtxtloc.TextBox1.Text <> "" Then
            cmd = New SqlCommand("select Name from MstGen where MstName='LOCATION' and Name=@Name", cn)
            cmd.Parameters.AddWithValue("@Name", Gridtxtloc.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.HasRows = False Then
                cn.Close()
                MsgBox("Invalid Location", , MsgTitle)
                Gridtxtloc.TextBox1.Focus()
                Return False
            Else
                cn.Close()
                chkmaster = True
            End If
        Else
            chkmaster = True
        End If
        ' UCase makes "none", "None" and "NONE" all fail the same way.
        If UCase(Gridtxtdept.TextBox1.Text) = "NONE" Then
            MsgBox("Invalid Department", , MsgTitle)
            Gridtxtdept.TextBox1.Focus()
            chkmaster = False
            Exit Function
        ElseIf Gridtxtdept.TextBox1.Text <> "" Then
            cmd = New SqlCommand("select Name from MstGen where MstName='DEPARTMENT' and Name=@Name", cn)
            cmd.Parameters.AddWithValue("@Name", Gridtxtdept.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.HasRows = False Then
                cn.Close()
                MsgBox("Invalid Department", , MsgTitle)
                Gridtxtdept.TextBox1.Focus()
                Return False
            Else
                cn.Close()
            End If
        Else
            ' An empty department is rejected, unlike the optional lookups above.
            MsgBox("Enter Department Name", , MsgTitle)
            Gridtxtdept.TextBox1.Focus()
            Return False
        End If
        chkmaster = True
    End Function

    ''' <summary>
    ''' Returns True when no item already has the typed English name, and False after warning and
    ''' focusing the name box when one does.
    ''' </summary>
    Private Function chkdupnme() As Boolean
        Dim dr As SqlDataReader
        cmd = New SqlCommand("select ItemNme from MstItm where ItemNme=@ItemNme", cn)
        cmd.Parameters.AddWithValue("@ItemNme", txtitemnamee.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            cn.Close()
            MsgBox("Name(Eng) Alrady Exists", , MsgTitle)
            txtitemnamee.Focus()
            chkdupnme = False
        Else
            cn.Close()
            chkdupnme = True
        End If
    End Function

    ''' <summary>
    ''' Same pattern for the item number: True means the number is unused, and False comes after the
    ''' warning and focus on txtitemno.
    ''' </summary>
    Private Function chkdupitemno() As Boolean
        Dim dr As SqlDataReader
        cmd = New SqlCommand("select ItemNo from MstItm where ItemNo=@ItemNo", cn)
        cmd.Parameters.AddWithValue("@ItemNo", txtitemno.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            cn.Close()
            MsgBox("ItemNo Alrady Exists", , MsgTitle)
            txtitemno.Focus()
            chkdupitemno = False
        Else
            cn.Close()
            chkdupitemno = True
        End If
    End Function
#End Region

End Class
End Namespace
