' Prepares the ledger master form and provides the helpers that the insert routine relies on. The
' load handler reads account settings and SMS approvers, sets the labels of the optional other
' fields, and stores the OPENING BALANCE ledger code in CdOpn. It then fills default district and
' state from an INI file, loads sale types and applies user rights, and ends by seeding standard
' groups and ledgers. The form opens as a ledger entry screen when the menu tag is 103, and as an
' approval screen with most inputs disabled for any other tag. fill loads the ledger list, code
' proposes the next ledger code, and clear resets the entry fields. group and subgroup turn typed
' names into the grp and subgrp codes that insertproc sends. Every query shares cn and closes it
' before reopening it, so each method starts from a closed connection whatever the previous call
' left behind.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text

Namespace Inventory
Partial Public Class frm103_LedgerMaster
    Inherits System.Windows.Forms.Form

    Dim ds As New DataSet
    Dim fl As Boolean = True
    Dim sPath As String = "C:\Windows\X.ini"
    Dim CdOpn As String = ""
    ''' <summary>
    ''' Filled on load only when Approval_Through_SMS is 1, with one table of users whose POAppLim
    ''' is above zero.
    ''' </summary>
    Dim SMSApproval As New DataSet
    Dim SMSApprovalName As String = ""
    Dim SMSMobileNumber As String = ""
    ''' <summary>
    ''' Set by the insert routine to the ShortName of the MstCmp row for branchno; NullStr turns a
    ''' missing result into the stored value.
    ''' </summary>
    Dim SName As String = ""
    Dim EntTyp As String = ""
    Dim AppAccThroughSMS As Boolean = False
    Dim StxNo As String = ""

    Public Sub New()
        InitializeComponent()
        ' MainMod.frmset receives the form only after InitializeComponent has created its
        ' controls.
        MainMod.frmset(Me)
    End Sub

    Private Sub frmLedgerMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ServerDate()
        condb()

        lblmode.BackColor = lbltitle.BackColor
        lboxledger.Items.Clear()
        cmd = New SqlCommand

        Dim Appac As String = ""
        ' Appac is a string compared with the number 1, so VB converts it to a number for the
        ' test; "1" and "1.0" both switch approval on. With IsApproveAccount set, the insert
        ' routine saves Approve "0" and clear leaves chkapprove unchecked.
        Appac = Get_Property("APPROVE ACCOUNT", "ACCOUNT", 0)
        If Appac = 1 Then
            IsApproveAccount = True
        Else
            IsApproveAccount = False
        End If

        Dim AppByMsg As String = ""
        AppByMsg = Get_Property("Approval_Through_SMS", "Account", 0)
        ' The same numeric conversion applies here; only a value of 1 shows and checks ChkSMS and
        ' loads the approver list.
        If AppByMsg = 1 Then
            ChkSMS.Visible = True
            ChkSMS.Checked = True
            AppAccThroughSMS = True

            cn.Close()

            ' Joins rights to users by user code, keeps only users with a positive POAppLim, and
            ' sorts them from the lowest limit to the highest.
            sql = "Select Distinct UserId,UserNm,POAppLim,Mobile From URights,MstAddUser Where URights.UserId=MstAddUser.CdUser and POAppLim> 0 Order By POAppLim"
            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            ' The adapter runs the same sql text on cn and adds its result to SMSApproval as a
            ' table.
            Dim ad As New SqlDataAdapter(sql, cn)
            ad.Fill(SMSApproval)
        Else
            ChkSMS.Visible = False
            ChkSMS.Checked = False
        End If

        Panel1.Visible = False
        If changecheck("Bill_To_Bill") = 1 Then

            chbbill.Visible = True

        Else
            chbbill.Visible = False
        End If

        ' An empty label setting hides both the label and its textbox; any other value replaces
        ' the label text, which costs a second changelabel call. The same rule repeats for fields
        ' 2 to 5.
        If changelabel("DISP_OTH1") = "" Then
            lbother1.Visible = False
            txtother1.Visible = False
        Else
            lbother1.Text = changelabel("DISP_OTH1")
        End If
        If changelabel("DISP_OTH2") = "" Then
            lbother2.Visible = False
            txtother2.Visible = False
        Else
            lbother2.Text = changelabel("DISP_OTH2")
        End If
        If changelabel("DISP_OTH3") = "" Then
            lbother3.Visible = False
            txtother3.Visible = False
        Else
            lbother3.Text = changelabel("DISP_OTH3")
        End If
        If changelabel("DISP_OTH4") = "" Then
            lbother4.Visible = False
            txtother4.Visible = False
        Else
            lbother4.Text = changelabel("DISP_OTH4")
        End If
        If changelabel("DISP_OTH5") = "" Then
            lbother5.Visible = False
            txtother5.Visible = False
        Else
            lbother5.Text = changelabel("DISP_OTH5")
        End If
        CenterForm(Me)

        btnsave1.Enabled = False
        btndelete1.Enabled = False
        ' These defaults match the values clear() restores after each save.
        comboacctype.SelectedItem = "AS PER GROUP"
        combosaletype.SelectedItem = "None"
        combogrprate.SelectedItem = "None"
        combocrdr.SelectedItem = "Cr"

        Gridtxt12.Enabled = True
        Gridtxt13.Enabled = True
        Call fill()

        Gridtxt12.fieldnm = "GrpNme"
        Gridtxt13.fieldnm = "SubNme"

        txtgst.Enabled = False
        txtcst.Enabled = False
        txtstax.Enabled = False
        mktcstdate.Enabled = False
        mktgstdate.Enabled = False
        mktstaxdate.Enabled = False

        mktcstdate.Enabled = False
        mktgstdate.Enabled = False
        mktstaxdate.Enabled = False


        lbltype.Visible = False
        cmbtype.Visible = False
        MinimizeBox = False
        MaximizeBox = False
        Me.BackColor = bkgcolor

        lboxledger.BackColor = lbox


        ' The textbox text is read once, at load, and spliced into the LIKE pattern; later typing
        ' does not change this query string. Only names with approve='1' are offered.
        GridtxtoldAccname.DbQuery = "SELECT LedNmE FROM MstLedger WHERE approve='1' and LedNmE Like '" + GridtxtoldAccname.TextBox1.Text + "%'"
        GridtxtoldAccname.fieldnm = "LedNmE"
        GridtxtoldAccname.TabNm = "MstLedger"

        GridtxtnewAccname.DbQuery = "SELECT LedNmE FROM MstLedger WHERE approve='1' and LedNmE Like '" + GridtxtnewAccname.TextBox1.Text + "%'"
        GridtxtnewAccname.fieldnm = "LedNmE"
        GridtxtnewAccname.TabNm = "MstLedger"

        CdOpn = ""
        ' The seed block at the end of this handler runs after this lookup, so an OPENING BALANCE
        ' ledger it creates is picked up only on a later load.
        cmd = New SqlCommand("Select CdLed From MstLedger Where LedNme = 'OPENING BALANCE'", cn)

        cn.Close()
        cn.Open()

        dr = cmd.ExecuteReader
        If dr.Read() Then
            CdOpn = dr.Item("CdLed").ToString
        End If

        cn.Close()

        ' Whichever branch runs, txtdistrict ends up holding sValue; the state lookup below works
        ' the same way.
        sValue = INIRead(sPath, "Dist_ledger", "District", "Surat")
        If sValue = "Surat" Then
            txtdistrict.Text = "Surat"
        Else
            txtdistrict.Text = sValue
        End If
        sValue = INIRead(sPath, "Dist_ledger", "State", "Gujarat")
        If sValue = "Gujarat" Then
            txtstate.Text = "Gujarat"
        Else
            txtstate.Text = sValue
        End If

        ' Proposes the next ledger code before any name is typed.
        code()
        lblclos.Visible = False
        lbllastbal.Visible = False
        LBMessage.Text = "Enter The Ledger Name"

        cmd = New SqlCommand("SELECT Name FROM dbo.MstGen WHERE MstName = 'SALE TYPE'", cn)

        cn.Close()
        cn.Open()

        combosaletype.Items.Clear()
        dr = cmd.ExecuteReader
        ' SelectedIndex is set back to 0 on every row, so the first sale type read stays selected;
        ' with no rows the list stays empty and the earlier "None" selection is gone.
        While dr.Read()
            combosaletype.Items.Add(dr.Item(0).ToString)
            combosaletype.SelectedIndex = 0
        End While

        cn.Close()

        combosalestatus.Visible = False
        lbsalestatus.Visible = False

        ' Non-admin users lose the transfer button and the deactivate checkbox.
        If ADminlog = False Then
            BtnTranAcc.Visible = False
            Panel1.Visible = False

            chkDeactive.Enabled = False
            chkDeactive.Visible = False
        Else
            BtnTranAcc.Visible = True
            chkDeactive.Enabled = True
            chkDeactive.Visible = True
        End If

        ' Fills URights for this user, menu tag and branch; everything below reads it.
        Get_Right(UserCode, MenuItm.Tag, branch, 1, URights)

        ' Rights letters are appended in the fixed order A, E, D, F, V, P; a user with only add
        ' and view rights sees "AV".
        Dim st As String = ""
        If URights.Add = 1 Then
            st = st & "A"

        End If

        If URights.Edit = 1 Then
            st = st & "E"

        End If

        If URights.Del = 1 Then
            st = st & "D"

        End If

        If URights.Fshow = 1 Then
            st = st & "F"

        End If
        If URights.VEIW = 1 Then
            st = st & "V"

        End If
        If URights.Printing = 1 Then
            st = st & "P"

        End If
        LblRight.Text = st
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        ' Save stays available when the user holds either the add or the edit right.
        If URights.Edit = 0 And URights.Add = 0 Then btnsave1.Enabled = False Else btnsave1.Enabled = True

        ' This enables chkDeactive even for non-admins, although for them it stays hidden from the
        ' step above.
        If IsApproveAccount = True Then chkDeactive.Enabled = True


        chkapprove.Enabled = False
        ' Tag 103 keeps the entry screen. Any other tag turns the form into the approval screen,
        ' where saving needs the add right.
        If MenuItm.Tag = 103 Then
            cmbAPA.Visible = False
            ChkAllType.Visible = True
            ChkSMS.Visible = True
        Else
            ChkAllType.Visible = False
            ChkSMS.Visible = False

            cmbAPA.Visible = True
            lbltitle.Text = "APPROVE ACCOUNT"
            cmbAPA.SelectedItem = "Pending"
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)

            ' Walks up to five levels of nested panels and tabs and disables input controls.
            ' cmbAPA and txtlegnme are spared only at the second and third levels, and buttons are
            ' disabled only at the second and fifth levels.
            For Each c As Control In Me.Controls
                If TypeOf c Is TextBox Or TypeOf c Is ComboBox Or TypeOf c Is CheckBox _
                    Or TypeOf c Is MaskedTextBox Or TypeOf c Is gridtxt1 Then
                    c.Enabled = False
                ElseIf TypeOf c Is Panel Or TypeOf c Is TabControl Or TypeOf c Is TabPage Then
                    For Each c1 As Control In c.Controls
                        If TypeOf c1 Is TextBox Or TypeOf c1 Is ComboBox Or TypeOf c1 Is CheckBox Or TypeOf c1 Is Button _
                           Or TypeOf c1 Is MaskedTextBox Or TypeOf c1 Is gridtxt1 Then

                            If c1.Name = "cmbAPA" Or c1.Name = "txtlegnme" Then
                            Else
                                c1.Enabled = False
                            End If

                        ElseIf TypeOf c1 Is Panel Or TypeOf c1 Is TabControl Or TypeOf c1 Is TabPage Then
                            For Each c2 As Control In c1.Controls
                                If TypeOf c2 Is TextBox Or TypeOf c2 Is ComboBox Or TypeOf c2 Is CheckBox _
                                    Or TypeOf c2 Is MaskedTextBox Or TypeOf c2 Is gridtxt1 Then

                                    If c2.Name = "cmbAPA" Or c2.Name = "txtlegnme" Then
                                    Else
                                        c2.Enabled = False
                                    End If
                                ElseIf TypeOf c2 Is Panel Or TypeOf c2 Is TabControl Or TypeOf c2 Is TabPage Then
                                    For Each c3 As Control In c2.Controls
                                        If TypeOf c3 Is TextBox Or TypeOf c3 Is ComboBox Or TypeOf c3 Is CheckBox _
                                            Or TypeOf c3 Is MaskedTextBox Or TypeOf c3 Is gridtxt1 Then
                                            c3.Enabled = False
                                        ElseIf TypeOf c3 Is Panel Or TypeOf c3 Is TabControl Or TypeOf c3 Is TabPage Then
                                            For Each c4 As Control In c3.Controls

                                                If TypeOf c4 Is TextBox Or TypeOf c4 Is ComboBox Or TypeOf c4 Is CheckBox _
                                                Or TypeOf c4 Is Button Or TypeOf c4 Is MaskedTextBox Or TypeOf c4 Is gridtxt1 Then

                                                    c4.Enabled = False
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

        End If


        Dim str1 As String = ""

        ' Each standard group 1 to 12 is inserted only when its CdGrp is missing, so running this
        ' batch on every load adds nothing once the groups exist.
        str1 = "          If not exists (select cdgrp from MstGrp where cdgrp = 1) INSERT INTO MstGrp  (CdGrp, GrpNmE, GrpAliaseE, AccTyp) VALUES (1, 'CASH BOOK', 'CASH BOOK', 'BL')"
        str1 = str1 & " If not exists (select cdgrp from MstGrp where cdgrp = 2) INSERT INTO MstGrp  (CdGrp, GrpNmE, GrpAliaseE, AccTyp) VALUES (2, 'BANK BOOK', 'BANK BOOK', 'BL')"
        str1 = str1 & " If not exists (select cdgrp from MstGrp where cdgrp = 3) INSERT INTO MstGrp  (CdGrp, GrpNmE, GrpAliaseE, AccTyp) VALUES (3, 'SUNDRY CREDITORS', 'SUNDRY CREDITORS', 'BL')"
        str1 = str1 & " If not exists (select cdgrp from MstGrp where cdgrp = 4) INSERT INTO MstGrp  (CdGrp, GrpNmE, GrpAliaseE, AccTyp) VALUES (4, 'SUNDRY DEBITORS', 'SUNDRY DEBITORS', 'BL')"
        str1 = str1 & " If not exists (select cdgrp from MstGrp where cdgrp = 5) INSERT INTO MstGrp  (CdGrp, GrpNmE, GrpAliaseE, AccTyp) VALUES (5, 'BROKER', 'BROKER', 'BL')"
        str1 = str1 & " If not exists (select cdgrp from MstGrp where cdgrp = 6) INSERT INTO MstGrp  (CdGrp, GrpNmE, GrpAliaseE, AccTyp) VALUES (6, 'SALESMAN', 'SALESMAN', 'BL')"
        str1 = str1 & " If not exists (select cdgrp from MstGrp where cdgrp = 7) INSERT INTO MstGrp  (CdGrp, GrpNmE, GrpAliaseE, AccTyp) VALUES (7, 'PURCHASE BOOK', 'PURCHASE BOOK', 'TR')"
        str1 = str1 & " If not exists (select cdgrp from MstGrp where cdgrp = 8) INSERT INTO MstGrp  (CdGrp, GrpNmE, GrpAliaseE, AccTyp) VALUES (8, 'SALES BOOK', 'SALES BOOK', 'TR')"
        str1 = str1 & " If not exists (select cdgrp from MstGrp where cdgrp = 9) INSERT INTO MstGrp  (CdGrp, GrpNmE, GrpAliaseE, AccTyp) VALUES (9, 'J.V.BOOK', 'J.V.BOOK', 'BL')"
        str1 = str1 & " If not exists (select cdgrp from MstGrp where cdgrp = 10) INSERT INTO MstGrp  (CdGrp, GrpNmE, GrpAliaseE, AccTyp) VALUES (10, 'PROPRIETOR', 'PROPRIETOR', 'BL')"
        str1 = str1 & " If not exists (select cdgrp from MstGrp where cdgrp = 11) INSERT INTO MstGrp  (CdGrp, GrpNmE, GrpAliaseE, AccTyp) VALUES (11, 'PARTNER', 'PARTNER', 'BL')"
        str1 = str1 & " If not exists (select cdgrp from MstGrp where cdgrp = 12) INSERT INTO MstGrp  (CdGrp, GrpNmE, GrpAliaseE, AccTyp) VALUES (12, 'OPENING BALANCE', 'OPENING BALANCE', 'BL')"

        ' Ledgers still in group 0 are assigned a group from their AccTy code; for example, AccTy
        ' 'SC' gets group 3. These updates follow the group inserts in the same batch.
        str1 = str1 & " UPDATE MSTLEDGER SET CDGRP = 1  WHERE ACCTY ='CB' AND CDGRP =0 "
        str1 = str1 & " UPDATE MSTLEDGER SET CDGRP = 2  WHERE ACCTY ='BB' AND CDGRP =0 "
        str1 = str1 & " UPDATE MSTLEDGER SET CDGRP = 3  WHERE ACCTY ='SC' AND CDGRP =0 "
        str1 = str1 & " UPDATE MSTLEDGER SET CDGRP = 4  WHERE ACCTY ='SD' AND CDGRP =0 "
        str1 = str1 & " UPDATE MSTLEDGER SET CDGRP = 5  WHERE ACCTY ='BR' AND CDGRP =0 "
        str1 = str1 & " UPDATE MSTLEDGER SET CDGRP = 6  WHERE ACCTY ='SM' AND CDGRP =0 "
        str1 = str1 & " UPDATE MSTLEDGER SET CDGRP = 7  WHERE ACCTY ='PB' AND CDGRP =0 "
        str1 = str1 & " UPDATE MSTLEDGER SET CDGRP = 8  WHERE ACCTY ='SB' AND CDGRP =0 "
        str1 = str1 & " UPDATE MSTLEDGER SET CDGRP = 9  WHERE ACCTY ='JB' AND CDGRP =0 "
        str1 = str1 & " UPDATE MSTLEDGER SET CDGRP = 10 WHERE ACCTY ='PO' AND CDGRP =0 "
        str1 = str1 & " UPDATE MSTLEDGER SET CDGRP = 11 WHERE ACCTY ='PR' AND CDGRP =0 "


        ' Three default ledgers with fixed CdLed 1, 2 and 3 are added; each existence check looks
        ' at the name only.
        str1 = str1 & " If Not Exists(select LedNme From MstLedger Where LedNme = 'OPENING BALANCE') insert into MstLedger(CdLed,  LedNme,AliasE,AccTy,CrDr,CdGrp,CdSub,TableName,SaleStaId,CdUser,Host) values( 1,'OPENING BALANCE','OPENING BALANCE',    'AS',  'D',12,'0', 'Ledger', '10001','0','0')"
        str1 = str1 & " If Not Exists(select LedNme From MstLedger Where LedNme = 'JONRAL VOVCHER') insert into MstLedger(CdLed,  LedNme,AliasE,AccTy,CrDr,CdGrp,CdSub,TableName,SaleStaId,CdUser,Host) values( 2,'JONRAL VOVCHER','JONRAL VOVCHER',    'AS',  'D',9,'0', 'Ledger', '10001','0','0')"
        str1 = str1 & " If Not Exists(select LedNme From MstLedger Where LedNme = 'PURCHASE ACCOUNT') insert into MstLedger(CdLed,  LedNme,AliasE,AccTy,CrDr,CdGrp,CdSub,TableName,SaleStaId,CdUser,Host) values( 3,'PURCHASE ACCOUNT','PURCHASE ACCOUNT',    'AS',  'D',9,'0', 'Ledger', '10001','0','0')"

        ' The whole batch goes to the server as one command text through the ADODB connection cn1.
        cn1.Execute(str1)

    End Sub
    ''' <summary>
    ''' Tag "103" lists every ledger whose tablename is 'Ledger'. Tag "115" reloads rights and
    ''' filters by cmbAPA, also setting save and delete. Any other tag leaves sql unchanged, so the
    ''' last text assigned to it is run.
    ''' </summary>
    Public Sub fill()
        Try
            lboxledger.Items.Clear()
            If MenuItm.Tag = "103" Then
                sql = "select LedNme from MstLedger where tablename='Ledger' order by LedNme"
            ElseIf MenuItm.Tag = "115" Then
                Get_Right(UserCode, MenuItm.Tag, branch, 1, URights)

                ' Approved ledgers may be deleted but not saved, and pending ones may be saved but
                ' not deleted; any other cmbAPA text disables both.
                If cmbAPA.Text = "Approved" Then
                    sql = "select lednme [Ledger Name]  from mstledger where deactive='N' and Approve='1' order by lednme "
                    btndelete1.Enabled = IIf(URights.Del = "1", True, False)
                    btnsave1.Enabled = False
                ElseIf cmbAPA.Text = "Pending" Then
                    sql = "select lednme [Ledger Name]  from mstledger where Approve='0' and deactive='N' order by lednme "
                    btndelete1.Enabled = False
                    btnsave1.Enabled = IIf(URights.Add = "1", True, False)
                Else
                    sql = "select LedNme from MstLedger where tablename='Ledger' order by LedNme"
                    btndelete1.Enabled = False
                    btnsave1.Enabled = False
                End If
            End If


            cn.Close()
            cn.Open()
            Dim cm As New SqlCommand(sql, cn)
            Dim reader As SqlDataReader = cm.ExecuteReader
            While reader.Read
                ' GetString needs a string column value; an exception here ends the fill with the
                ' items added so far.
                lboxledger.Items.Add(reader.GetString(0))
            End While
            cn.Close()
        Catch ex As Exception
            ' The exception text is built and discarded, so errors are neither shown nor rethrown.
            ex.ToString()
        End Try
    End Sub
    Public Sub code()
        Try
            cn.Close()
            ' CdLed/10000 groups codes by branch. For branch 2 this matches codes 20000 to 29999
            ' when CdLed is an integer column, and the highest one comes first.
            Dim cmdLastCode As New SqlCommand("select top 1 CdLed from MstLedger where CdLed/10000=@Branch order by CdLed desc ", cn)
            cmdLastCode.Parameters.AddWithValue("@Branch", Convert.ToString(branch))

            cn.Open()
            Dim tmpLEdCd As String = Convert.ToString(cmdLastCode.ExecuteScalar())
            ' ExecuteScalar gives Nothing when no row matches, and Convert.ToString turns that
            ' into "". Branch 2 then starts at "20001", while a last code of 20015 gives 20016.
            If tmpLEdCd = "" Then
                txtledgercode.Text = Convert.ToString(branch) & "0001"
            Else
                txtledgercode.Text = Convert.ToString(Convert.ToInt64(tmpLEdCd) + 1)
            End If
            cn.Close()

        Catch ex As Exception
            ex.ToString()
        End Try
    End Sub
    ''' <summary>
    ''' District and state are not cleared, so the INI defaults set on load carry over to the next
    ''' ledger.
    ''' </summary>
    Public Sub clear()
        txtlegnme.Text = ""
        txtaliase.Text = ""
        txtaccno.Text = ""
        comboacctype.SelectedItem = "AS PER GROUP"
        Gridtxt12.TextBox1.Text = ""
        Gridtxt13.TextBox1.Text = ""
        txtaddress1.Text = ""
        txtaddress2.Text = ""
        txtcity.Text = ""
        txtmobile.Text = ""
        txtphone.Text = ""
        txtemail.Text = ""
        chkgst.Checked = False
        chkcst.Checked = False
        chkstax.Checked = False
        Gridtxt12.gridvis()
        Gridtxt13.gridvis()
        txtpanno.Text = ""
        txtother.Text = ""
        txtbal.Text = ""
        combocrdr.SelectedItem = "Cr"
        chbbill.Checked = False
        combogrprate.SelectedItem = "None"
        combosaletype.SelectedItem = "None"
        txtduedays.Text = ""
        txtdueper.Text = ""

        txtarea.Text = ""
        txtbroker.Text = ""
        txtsalesman.Text = ""
        txtauthname.Text = ""
        txtrefname.Text = ""
        txtbankdet.Text = ""
        txtother1.Text = ""
        txtother2.Text = ""
        txtother3.Text = ""
        txtother4.Text = ""

        txtother5.Text = ""
        txtcreditlimit.Text = ""
        txtExpPercentage.Text = ""
        txtsalelimit.Text = ""
        txtpurlimit.Text = ""

        ' In approval mode new ledgers start unapproved; otherwise chkapprove is checked and
        ' chkDeactive cleared.
        If IsApproveAccount = True Then
            chkapprove.Checked = False
        Else
            chkDeactive.Checked = False
            chkapprove.Checked = True
        End If
        txtlegnme.Focus()
        lblmode.Text = "INSERT MODE"
    End Sub
    Public Sub group()
        ' The name shown in Gridtxt12 is looked up in MstGrp.
        cmd = New SqlCommand("select CdGrp from MstGrp where GrpNme =@GrpNme", cn)
        cmd.Parameters.AddWithValue("@GrpNme", Gridtxt12.TextBox1.Text)

        cn.Close()
        cn.Open()

        dr = cmd.ExecuteReader
        ' With no match, grp keeps the typed text itself, and the insert routine sends that text
        ' as @CdGrp.
        If Not dr.Read() Then
            grp = Gridtxt12.TextBox1.Text
        Else
            ' GetInt64 reads the column only when it is a bigint; it does not convert other
            ' integer types.
            grp = Convert.ToString(dr.GetInt64(0))

        End If
        cn.Close()
    End Sub
    ''' <summary>
    ''' Mirrors group() for sub-groups: a match gives the CdSub from MstSub, otherwise subgrp keeps
    ''' the text typed in Gridtxt13.
    ''' </summary>
    Public Sub subgroup()
        cmd = New SqlCommand("select CdSub from MstSub where SubNme =@SubNme", cn)
        cmd.Parameters.AddWithValue("@SubNme", Gridtxt13.TextBox1.Text)

        cn.Close()
        cn.Open()

        dr = cmd.ExecuteReader
        If Not dr.Read() Then
            subgrp = Gridtxt13.TextBox1.Text
        Else
            subgrp = Convert.ToString(dr.GetInt64(0))

        End If
        cn.Close()
    End Sub
End Class
End Namespace
