' Loads the ledger chosen in lboxledger into the ledger master form and sets which controls and
' buttons the user may use. The handler first sets the mode label and button rights. It then runs
' one MstLedger query and copies each column into its control inside a reader loop, with nested
' lookups for the group and subgroup names. Next it reads the opening balance from TrnLedger,
' turns delete off under menu 103 when purchase order, MIN or GRN rows still name the ledger, and
' applies the code-below-200 lock again. Every query shares the form-level cn, cmd and dr, so cn
' is closed and reopened around each query.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class frm103_LedgerMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every selection change. The controls are filled from the first MstLedger row whose
    ''' LedNme equals the selected text, so two ledgers with the same name are not told apart here.
    ''' </summary>
    Private Sub lboxledger_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lboxledger.SelectedIndexChanged
        ChkAllType.Enabled = False
        lbltype.Visible = False
        cmbtype.Visible = False
        ' An empty selected item means no ledger is chosen, so the form shows INSERT MODE; any
        ' other selection shows EDIT MODE.
        If lboxledger.SelectedItem = "" Then
            lblmode.Text = "INSERT MODE"
        Else
            lblmode.Text = "EDIT MODE"
        End If
        ' A checked ChkAllType forces INSERT MODE even when a ledger is selected, because that
        ' path reads the record from SMS001 as a template rather than editing the local row.
        If Me.ChkAllType.Checked = True Then
            lblmode.Text = "INSERT MODE"
        End If
        ' Under menu tag 103, save follows the Edit right and delete follows the Del right. Under
        ' any other tag, save follows the Add right and delete keeps its current state.
        If MenuItm.Tag = "103" Then
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
            btndelete1.Enabled = IIf(URights.Del = 0, False, True)

        Else
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        End If
        ' At this point txtledgercode still holds the code of the previously shown ledger. The
        ' same lock is applied again near the end of the handler, once the new code has been
        ' loaded.
        If Val(txtledgercode.Text) < 200 Then
            txtlegnme.Enabled = False
            txtaliase.Enabled = False
            comboacctype.Enabled = False
        Else
            txtlegnme.Enabled = True
            txtaliase.Enabled = True
            comboacctype.Enabled = True

        End If
        lblclos.Visible = True
        lbllastbal.Visible = True
        ' showbal is called before the record is read, so it sees the form as it was before this
        ' selection.
        showbal()
        ' Unchecked: the inner join on MstGen replaces column 25 with the sale type name, but only
        ' rows whose SaleStaId matches a 'SALE TYPE' entry are returned. A ledger with no such
        ' entry fills nothing in the loop.
        If Me.ChkAllType.Checked = False Then
            cmd = New SqlCommand("select CdLed,LedNme,Aliase,AccTy,CdGrp,CdSub,Address1,Address2,City,District,State,Phone,Mobile,Email,GstNo,GstDt,CstNo,CstDt,StNo,StDt,PanNo,Other,OpeBal,CrDr,BilSta,dbo.MstGen.Name,Grprate,DueDay,DuePer,Area,Broker,SalesMan,Authnm,Refnm,Bankdet,Other1,Other2,Other3,Other4,Other5,Creditlimit,Salelimit,PurchaseLimit,AccNo,Deactive,ExpPercentage,BLPLTR,Approve FROM dbo.MstLedger INNER JOIN dbo.MstGen ON dbo.MstLedger.SaleStaId = dbo.MstGen.MstID where LedNme=@LedNme AND dbo.MstGen.MstName = 'SALE TYPE'", cn)
        Else
            ' Checked: reads the ledger from the SMS001 database with no join. Column 25 is the
            ' literal ' ', which fails the blank test below, so combosaletype is cleared.
            cmd = New SqlCommand("select CdLed,LedNme,Aliase,AccTy,CdGrp,CdSub,Address1,Address2,City,District,State,Phone,Mobile,Email,GstNo,GstDt,CstNo,CstDt,StNo,StDt,PanNo,Other,OpeBal,CrDr,BilSta,' ',Grprate,DueDay,DuePer,Area,Broker,SalesMan,Authnm,Refnm,Bankdet,Other1,Other2,Other3,Other4,Other5,Creditlimit,Salelimit,PurchaseLimit,AccNo,Deactive,ExpPercentage,BLPLTR,Approve FROM SMS001.DBO.MstLedger where LedNme=@LedNme ", cn)

        End If
        cmd.Parameters.AddWithValue("@LedNme", Convert.ToString(lboxledger.SelectedItem))


        ' Closing first keeps Open from failing on a connection that an earlier query left open.
        ' Close on an already closed SqlConnection does nothing.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        tbc.SelectTab(0)
        While dr.Read
            ' Every column uses the same guard: a value that is a single space or DBNull counts as
            ' blank. An empty string passes the guard and is loaded as is. The And operator does
            ' not short-circuit, so both tests always run.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                txtledgercode.Text = Convert.ToString(dr.GetInt64(0))
                ' fl is False while a ledger code is loaded and True when the code is blank. It is
                ' set to True again after the loop in every case.
                fl = False
            Else : txtledgercode.Text = ""
                fl = True
            End If

            If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                txtlegnme.Text = dr.GetString(1)

            Else : txtlegnme.Text = ""
            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And Not IsDBNull(dr.GetValue(2)) Then
                txtaliase.Text = dr.GetString(2)

            Else : txtaliase.Text = ""
            End If
            ' Column 3 holds a two-letter account type code, and it is turned into the display
            ' text shown in comboacctype. A code that matches none of these branches leaves acc2
            ' unchanged, so the combo shows whatever acc2 held before.
            If Convert.ToString(dr.GetValue(3)) <> " " And Not IsDBNull(dr.GetValue(3)) Then

                If dr.GetString(3) = "CB" Then
                    acc2 = "CASH BOOK"
                    Gridtxt12.gridvis()
                    Gridtxt13.gridvis()
                ElseIf dr.GetString(3) = "BB" Then
                    acc2 = "BANK BOOK"
                    Gridtxt12.gridvis()
                    Gridtxt13.gridvis()
                ElseIf dr.GetString(3) = "SC" Then
                    acc2 = "SUNDRY CREDITORS"
                    Gridtxt12.gridvis()
                    Gridtxt13.gridvis()
                ElseIf dr.GetString(3) = "SD" Then
                    acc2 = "SUNDRY DEBITORS"
                    Gridtxt12.gridvis()
                    Gridtxt13.gridvis()
                ElseIf dr.GetString(3) = "BR" Then
                    acc2 = "BROKER"
                    Gridtxt12.gridvis()
                    Gridtxt13.gridvis()

                ElseIf dr.GetString(3) = "SM" Then
                    acc2 = "SALESMAN"
                    Gridtxt12.gridvis()
                    Gridtxt13.gridvis()
                ElseIf dr.GetString(3) = "PB" Then
                    ' Only a purchase book ledger shows the type selector. Its value comes from
                    ' column 46 (BLPLTR). Any value other than PL, BL or TR leaves cmbtype.Text
                    ' unchanged.
                    acc2 = "PURCHASE BOOK"
                    Gridtxt12.gridvis()
                    Gridtxt13.gridvis()
                    lbltype.Visible = True
                    cmbtype.Visible = True
                    If Convert.ToString(dr.GetValue(46)) <> " " And Not IsDBNull(dr.GetValue(46)) Then
                        If dr.GetString(46) = "PL" Then
                            cmbtype.Text = "PL"
                        ElseIf dr.GetString(46) = "BL" Then
                            cmbtype.Text = "BL"
                        ElseIf dr.GetString(46) = "TR" Then
                            cmbtype.Text = "TR"
                        End If
                    End If
                ElseIf dr.GetString(3) = "SB" Then
                    acc2 = "SALES BOOK"
                    Gridtxt12.gridvis()
                    Gridtxt13.gridvis()
                ElseIf dr.GetString(3) = "JB" Then
                    acc2 = "J.V.BOOK"
                    Gridtxt12.gridvis()
                    Gridtxt13.gridvis()
                ElseIf dr.GetString(3) = "PO" Then
                    acc2 = "PROPRIETOR"
                    Gridtxt12.gridvis()
                    Gridtxt13.gridvis()
                ElseIf dr.GetString(3) = "PR" Then
                    acc2 = "PARTNER"
                    Gridtxt12.gridvis()
                    Gridtxt13.gridvis()
                ElseIf dr.GetString(3) = "AS" Then
                    ' For AS PER GROUP the group pickers are not refreshed here. That happens in
                    ' the group section at the end of the loop, where AS PER GROUP enables them.
                    acc2 = "AS PER GROUP"
                End If


                comboacctype.Text = acc2
            Else : comboacctype.Text = ""
            End If
            Dim r1 As String = ""
            ' A blank or null Approve column counts as "0". Only the exact string "1" ticks
            ' chkapprove.
            If Convert.ToString(dr.GetValue(47)) <> " " And Not IsDBNull(dr.GetValue(47)) Then
                r1 = dr.GetString(47)
            Else
                r1 = "0"
            End If

            If r1 = "1" Then
                Me.chkapprove.Checked = True
            Else
                Me.chkapprove.Checked = False
            End If
            If Convert.ToString(dr.GetValue(6)) <> " " And Not IsDBNull(dr.GetValue(6)) Then
                txtaddress1.Text = dr.GetString(6)
            Else
                txtaddress1.Text = ""
            End If
            If Convert.ToString(dr.GetValue(7)) <> " " And Not IsDBNull(dr.GetValue(7)) Then
                txtaddress2.Text = dr.GetString(7)
            Else
                txtaddress2.Text = ""
            End If
            If Convert.ToString(dr.GetValue(8)) <> " " And Not IsDBNull(dr.GetValue(8)) Then
                txtcity.Text = dr.GetString(8)
            Else
                txtcity.Text = ""
            End If
            If Convert.ToString(dr.GetValue(9)) <> " " And Not IsDBNull(dr.GetValue(9)) Then
                txtdistrict.Text = dr.GetString(9)
            Else
                txtdistrict.Text = ""
            End If
            If Convert.ToString(dr.GetValue(10)) <> " " And Not IsDBNull(dr.GetValue(10)) Then
                txtstate.Text = dr.GetString(10)
            Else
                txtstate.Text = ""
            End If
            If Convert.ToString(dr.GetValue(11)) <> " " And Not IsDBNull(dr.GetValue(11)) Then
                txtphone.Text = dr.GetString(11)
            Else
                txtphone.Text = ""
            End If
            If Convert.ToString(dr.GetValue(12)) <> " " And Not IsDBNull(dr.GetValue(12)) Then
                txtmobile.Text = dr.GetString(12)
            Else
                txtmobile.Text = ""
            End If
            If Convert.ToString(dr.GetValue(13)) <> " " And Not IsDBNull(dr.GetValue(13)) Then
                txtemail.Text = dr.GetString(13)
            Else
                txtemail.Text = ""
            End If
            ' Under menu 103 a stored GST number ticks chkgst and enables the GST fields. Under
            ' other menus the number is shown but the check box is not ticked here.
            If Convert.ToString(dr.GetValue(14)) <> " " And Not IsDBNull(dr.GetValue(14)) Then
                If MenuItm.Tag = "103" Then
                    chkgst.Checked = True
                    txtgst.Enabled = True
                    mktgstdate.Enabled = True
                End If
                txtgst.Text = dr.GetString(14)
            Else : chkgst.Checked = False
                txtgst.Text = ""
            End If
            ' When the GST date is blank, the check box follows whether a GST number was loaded
            ' just above. This is why column 14 must be handled before column 15.
            If Convert.ToString(dr.GetValue(15)) <> " " And Not IsDBNull(dr.GetValue(15)) Then
                If MenuItm.Tag = "103" Then
                    chkgst.Checked = True
                    mktgstdate.Enabled = True
                    txtgst.Enabled = True
                End If

                mktgstdate.Text = (dr.GetDateTime(15).Date)
            Else
                If txtgst.Text = "" Then
                    chkgst.Checked = False
                ElseIf txtgst.Text <> "" Then
                    If MenuItm.Tag = "103" Then
                        chkgst.Checked = True
                        txtgst.Enabled = True
                        mktgstdate.Enabled = True
                    End If
                Else : mktgstdate.Text = ""
                    chkgst.Checked = False
                End If
            End If

            ' CST and service tax follow the GST pattern, but they tick their check boxes without
            ' looking at the menu tag.
            If Convert.ToString(dr.GetValue(16)) <> " " And Not IsDBNull(dr.GetValue(16)) Then
                chkcst.Checked = True
                txtcst.Enabled = True
                mktcstdate.Enabled = True
                txtcst.Text = dr.GetString(16)
            Else
                chkcst.Checked = False
                txtcst.Text = ""
            End If
            If Convert.ToString(dr.GetValue(17)) <> " " And Not IsDBNull(dr.GetValue(17)) Then
                chkcst.Checked = True

                mktcstdate.Enabled = True
                txtcst.Enabled = True
                mktcstdate.Text = (dr.GetDateTime(17).Date)
            Else
                If txtcst.Text = "" Then
                    chkcst.Checked = False
                ElseIf txtcst.Text <> "" Then
                    chkcst.Checked = True
                    txtcst.Enabled = True
                    mktcstdate.Enabled = True
                Else : mktcstdate.Text = ""
                    chkcst.Checked = False
                End If
            End If
            If Convert.ToString(dr.GetValue(18)) <> " " And Not IsDBNull(dr.GetValue(18)) Then
                chkstax.Checked = True
                txtstax.Enabled = True
                mktstaxdate.Enabled = True
                txtstax.Text = dr.GetString(18)
            Else
                chkstax.Checked = False
                txtstax.Text = ""
            End If
            If Convert.ToString(dr.GetValue(19)) <> " " And Not IsDBNull(dr.GetValue(19)) Then
                chkstax.Checked = True
                mktstaxdate.Enabled = True
                txtstax.Enabled = True
                mktstaxdate.Text = (dr.GetDateTime(19).Date)
            Else
                If txtstax.Text = "" Then
                    chkstax.Checked = False
                ElseIf txtstax.Text <> "" Then
                    chkstax.Checked = True
                    txtstax.Enabled = True
                    mktstaxdate.Enabled = True
                Else : mktstaxdate.Text = ""
                    chkstax.Checked = False
                End If
            End If
            If Convert.ToString(dr.GetValue(20)) <> " " And Not IsDBNull(dr.GetValue(20)) Then
                txtpanno.Text = dr.GetString(20)
            Else
                txtpanno.Text = ""
            End If
            If Convert.ToString(dr.GetValue(21)) <> " " And Not IsDBNull(dr.GetValue(21)) Then
                txtother.Text = dr.GetString(21)
            Else
                txtother.Text = ""
            End If

            ' Billing status "1" ticks chbbill and any other value unticks it. A blank or null
            ' status leaves chbbill as it was.
            If Convert.ToString(dr.GetValue(24)) <> " " And Not IsDBNull(dr.GetValue(24)) Then
                If dr.GetString(24) = "1" Then
                    chbbill.Checked = True
                ElseIf dr.GetString(24) = "0" Then
                    chbbill.Checked = False
                Else
                    chbbill.Checked = False
                End If
            End If
            If Convert.ToString(dr.GetValue(25)) <> " " And Not IsDBNull(dr.GetValue(25)) Then
                combosaletype.Text = dr.GetString(25)
            Else
                combosaletype.Text = ""
            End If
            ' Group rate codes R1 to R21 are copied unchanged, and an empty string becomes "None".
            ' Any other value leaves rt2 as it was, so combogrprate shows the earlier rate.
            If Convert.ToString(dr.GetValue(26)) <> " " And Not IsDBNull(dr.GetValue(26)) Then
                If dr.GetString(26) = "R1" Then
                    rt2 = "R1"
                ElseIf dr.GetString(26) = "R2" Then
                    rt2 = "R2"
                ElseIf dr.GetString(26) = "R3" Then
                    rt2 = "R3"
                ElseIf dr.GetString(26) = "R4" Then
                    rt2 = "R4"
                ElseIf dr.GetString(26) = "R5" Then
                    rt2 = "R5"
                ElseIf dr.GetString(26) = "R6" Then
                    rt2 = "R6"
                ElseIf dr.GetString(26) = "R7" Then
                    rt2 = "R7"
                ElseIf dr.GetString(26) = "R8" Then
                    rt2 = "R8"
                ElseIf dr.GetString(26) = "R9" Then
                    rt2 = "R9"
                ElseIf dr.GetString(26) = "R10" Then
                    rt2 = "R10"
                ElseIf dr.GetString(26) = "R11" Then
                    rt2 = "R11"

                ElseIf dr.GetString(26) = "R12" Then
                    rt2 = "R12"
                ElseIf dr.GetString(26) = "R13" Then
                    rt2 = "R13"
                ElseIf dr.GetString(26) = "R14" Then
                    rt2 = "R14"
                ElseIf dr.GetString(26) = "R15" Then
                    rt2 = "R15"

                ElseIf dr.GetString(26) = "R16" Then
                    rt2 = "R16"
                ElseIf dr.GetString(26) = "R17" Then
                    rt2 = "R17"
                ElseIf dr.GetString(26) = "R18" Then
                    rt2 = "R18"
                ElseIf dr.GetString(26) = "R19" Then
                    rt2 = "R19"
                ElseIf dr.GetString(26) = "R20" Then
                    rt2 = "R20"
                ElseIf dr.GetString(26) = "R21" Then
                    rt2 = "R21"
                ElseIf dr.GetString(26) = "" Then
                    rt2 = "None"
                End If
                combogrprate.Text = rt2
            Else
                combogrprate.Text = ""
            End If
            If Convert.ToString(dr.GetValue(27)) <> " " And Not IsDBNull(dr.GetValue(27)) Then
                ' DueDay is read as Int32 and converted to text when it is assigned to the box.
                txtduedays.Text = dr.GetInt32(27)
            Else
                txtduedays.Text = ""
            End If
            If Convert.ToString(dr.GetValue(28)) <> " " And Not IsDBNull(dr.GetValue(28)) Then
                ' The due percentage is shown with two decimals, so a stored 2.5 appears as 2.50.
                txtdueper.Text = VB6.Format(dr.GetDouble(28), "0.00")
            Else
                txtdueper.Text = ""
            End If
            If Convert.ToString(dr.GetValue(29)) <> " " And Not IsDBNull(dr.GetValue(29)) Then
                txtarea.Text = dr.GetString(29)
            Else
                txtarea.Text = ""
            End If

            If Convert.ToString(dr.GetValue(30)) <> " " And Not IsDBNull(dr.GetValue(30)) Then
                txtbroker.Text = dr.GetString(30)
            Else
                txtbroker.Text = ""
            End If
            If Convert.ToString(dr.GetValue(31)) <> " " And Not IsDBNull(dr.GetValue(31)) Then
                txtsalesman.Text = dr.GetString(31)
            Else
                txtsalesman.Text = ""
            End If
            If Convert.ToString(dr.GetValue(32)) <> " " And Not IsDBNull(dr.GetValue(32)) Then
                txtauthname.Text = dr.GetString(32)
            Else
                txtauthname.Text = ""
            End If
            If Convert.ToString(dr.GetValue(33)) <> " " And Not IsDBNull(dr.GetValue(33)) Then
                txtrefname.Text = dr.GetString(33)
            Else
                txtrefname.Text = ""
            End If
            If Convert.ToString(dr.GetValue(34)) <> " " And Not IsDBNull(dr.GetValue(34)) Then
                txtbankdet.Text = dr.GetString(34)
            Else
                txtbankdet.Text = ""
            End If
            If Convert.ToString(dr.GetValue(35)) <> " " And Not IsDBNull(dr.GetValue(35)) Then
                txtother1.Text = dr.GetString(35)
            Else
                txtother1.Text = ""
            End If
            If Convert.ToString(dr.GetValue(36)) <> " " And Not IsDBNull(dr.GetValue(36)) Then
                txtother2.Text = dr.GetString(36)
            Else
                txtother2.Text = ""
            End If
            If Convert.ToString(dr.GetValue(37)) <> " " And Not IsDBNull(dr.GetValue(37)) Then
                txtother3.Text = dr.GetString(37)
            Else
                txtother3.Text = ""
            End If
            If Convert.ToString(dr.GetValue(38)) <> " " And Not IsDBNull(dr.GetValue(38)) Then
                txtother4.Text = dr.GetString(38)
            Else
                txtother4.Text = ""
            End If
            If Convert.ToString(dr.GetValue(39)) <> " " And Not IsDBNull(dr.GetValue(39)) Then
                txtother5.Text = dr.GetString(39)
            Else
                txtother5.Text = ""
            End If
            If Convert.ToString(dr.GetValue(40)) <> " " And Not IsDBNull(dr.GetValue(40)) Then
                ' The credit, sale and purchase limits and the expense percentage are read as
                ' Double and shown without a fixed format.
                txtcreditlimit.Text = (dr.GetDouble(40))
            Else
                txtcreditlimit.Text = ""
            End If

            If Convert.ToString(dr.GetValue(45)) <> " " And Not IsDBNull(dr.GetValue(45)) Then
                txtExpPercentage.Text = (dr.GetDouble(45))
            Else
                txtExpPercentage.Text = ""
            End If
            If Convert.ToString(dr.GetValue(41)) <> " " And Not IsDBNull(dr.GetValue(41)) Then
                txtsalelimit.Text = (dr.GetDouble(41))
            Else
                txtsalelimit.Text = ""
            End If
            If Convert.ToString(dr.GetValue(42)) <> " " And Not IsDBNull(dr.GetValue(42)) Then
                txtpurlimit.Text = (dr.GetDouble(42))
            Else
                txtpurlimit.Text = ""
            End If
            If Convert.ToString(dr.GetValue(43)) <> " " And Not IsDBNull(dr.GetValue(43)) Then
                txtaccno.Text = dr.GetString(43)
            Else
                txtaccno.Text = ""
            End If
            If Convert.ToString(dr.GetValue(44)) <> " " And Not IsDBNull(dr.GetValue(44)) Then
                ' Only "Y" ticks chkDeactive. Any other value, blank or null unticks it.
                If (dr.GetValue(44)).ToString() = "Y" Then
                    chkDeactive.Checked = True
                Else
                    chkDeactive.Checked = False
                End If
            Else
                chkDeactive.Checked = False
            End If
            ' The group and subgroup pickers are filled only when both codes are present. If
            ' either is blank, both picker texts are cleared.
            If Convert.ToString(dr.GetValue(4)) <> " " And Not IsDBNull(dr.GetValue(4)) And _
              Convert.ToString(dr.GetValue(5)) <> " " And Not IsDBNull(dr.GetValue(5)) Then
                grp1 = Convert.ToString(dr.GetInt64(4))
                subgrp1 = Convert.ToString(dr.GetInt64(5))
                ' When the account type is not AS PER GROUP, the group pickers are disabled and
                ' Exit While stops the loop after this first row.
                If Me.comboacctype.SelectedItem <> "AS PER GROUP" Then
                    grp1 = ""
                    Gridtxt12.Enabled = False
                    Gridtxt13.Enabled = False

                    Gridtxt12.gridvis()
                    Gridtxt13.gridvis()
                    Exit While
                Else
                    Gridtxt12.Enabled = True
                    Gridtxt13.Enabled = True
                    ' Closing cn here also ends the ledger reader, and dr is then replaced by the
                    ' group and subgroup readers. The next loop test therefore reads from the
                    ' subgroup reader, not from the ledger rows.
                    cn.Close()

                    ' Looks up the group name for CdGrp so the picker can show it, and sets the
                    ' picker's fieldnm to GrpNme. When no group row is found, the picker text is
                    ' cleared.
                    cmd = New SqlCommand("select GrpNme from MstGrp where CdGrp =@CdGrp", cn)
                    cmd.Parameters.AddWithValue("@CdGrp", grp1)
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        grp2 = dr.GetString(0)
                        Gridtxt12.TextBox1.Text = grp2
                        Gridtxt12.fieldnm = "GrpNme"
                        Gridtxt12.TextBox1.Text = dr.GetString(0)
                        Gridtxt12.gridvis()
                    Else : Gridtxt12.TextBox1.Text = ""
                        Gridtxt12.gridvis()
                    End If
                    cn.Close()

                    ' The subgroup name is looked up from MstSub by CdSub in the same way, and the
                    ' picker's fieldnm is set to SubNme.
                    cmd = New SqlCommand("select SubNme from MstSub where CdSub =@CdSub", cn)
                    cmd.Parameters.AddWithValue("@CdSub", subgrp1)
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        subgrp2 = dr.GetString(0)
                        Gridtxt13.TextBox1.Text = subgrp2
                        Gridtxt13.fieldnm = "SubNme"
                        Gridtxt13.TextBox1.Text = dr.GetString(0)
                        Gridtxt13.gridvis()
                    Else : Gridtxt13.TextBox1.Text = ""
                        Gridtxt13.gridvis()
                    End If
                End If

            Else
                Gridtxt12.TextBox1.Text = ""
                Gridtxt13.TextBox1.Text = ""
                Gridtxt12.gridvis()
                Gridtxt13.gridvis()
            End If
        End While

        ' Cleared first so a ledger with no opening entry shows an empty balance instead of the
        ' previous ledger's figure.
        txtbal.Text = ""

        ' The accounting period start is passed as a yyyy-mm-dd string. Only opening entries (Etyp
        ' 'opn') on or after that date are considered, and only the first row returned is used.
        Dim sdate As String = VB6.Format(AccPeriodFromDt, "yyyy-mm-dd")
        cmd = New SqlCommand("SELECT     DrAmt - CrAmt AS opn FROM TrnLedger WHERE     (CdAcc = @CdAcc) AND (Etyp = 'opn') AND (LedDt >= @LedDt)", cn)
        cmd.Parameters.AddWithValue("@CdAcc", Me.txtledgercode.Text)
        cmd.Parameters.AddWithValue("@LedDt", sdate)
        Dim cls As Double
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                ' DrAmt minus CrAmt is rounded to two decimals through Format. For example, Dr 500
                ' and Cr 1200 give -700, so the balance box shows 700 and the side is Cr.
                cls = VB6.Format(dr.GetDouble(0), "0.00")
            Else : cls = 0
            End If
            ' A balance of exactly zero sets neither branch, so cd2 keeps its previous side and
            ' the box shows 0.
            If cls > 0 Then
                cd2 = "Dr"
            ElseIf cls < 0 Then
                cd2 = "Cr"
            End If
            txtbal.Text = Math.Abs(cls)
            Me.combocrdr.Text = cd2
        Else
            Me.combocrdr.Text = ""
        End If
        cn.Close()

        ''''' for check item is exist or not in tran order
        If btndelete1.Enabled = True Then
            ' Looks for purchase orders with IsEditDel 'C' whose party is this ledger, matched by
            ' its trimmed name. A match disables delete only under menu 103.
            cmd = New SqlCommand("SELECT dbo.MstLedger.LedNmE FROM dbo.TrnPurchaseOrder INNER JOIN dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed WHERE dbo.TrnPurchaseOrder.IsEditDel = 'C' AND dbo.MstLedger.LedNmE = @LedNme", cn) ''for PO module 
            cmd.Parameters.AddWithValue("@LedNme", Me.txtlegnme.Text.Trim)

            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                cn.Close()
                If MenuItm.Tag = "103" Then
                    Me.btndelete1.Enabled = False
                End If
            End If
            cn.Close()
        End If

        If btndelete1.Enabled = True Then
            ' Same check against material inward (TrnMIN) rows, using the supplier code.
            cmd = New SqlCommand("SELECT dbo.MstLedger.LedNmE FROM dbo.TrnMIN INNER JOIN dbo.MstLedger ON dbo.TrnMIN.CdSupplier = dbo.MstLedger.CdLed WHERE dbo.TrnMIN.IsEditDel = 'C' AND dbo.MstLedger.LedNmE = @LedNme", cn) ''for MIN module 
            cmd.Parameters.AddWithValue("@LedNme", Me.txtlegnme.Text.Trim)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                cn.Close()
                If MenuItm.Tag = "103" Then
                    Me.btndelete1.Enabled = False
                End If
            End If
            cn.Close()
        End If

        If btndelete1.Enabled = True Then
            ' Same check against goods receipt (TrnGRN) rows, using the supplier code.
            cmd = New SqlCommand("SELECT dbo.MstLedger.LedNmE FROM dbo.MstLedger INNER JOIN dbo.TrnGRN ON dbo.MstLedger.CdLed = dbo.TrnGRN.CdSupplier " & _
                                 "WHERE dbo.MstLedger.LedNmE = @LedNme AND dbo.TrnGRN.IsEditDel = 'C'", cn)
            cmd.Parameters.AddWithValue("@LedNme", Me.txtlegnme.Text.Trim)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                cn.Close()
                If MenuItm.Tag = "103" Then
                    Me.btndelete1.Enabled = False
                End If
            End If
            cn.Close()
        End If

        fl = True
        ' Applies the lock again using the code just loaded, and this time also disables delete.
        ' For example, code 150 locks the name, alias, type and delete controls. Code 250 unlocks
        ' the first three and leaves delete as the checks above set it.
        If Val(txtledgercode.Text) < 200 Then
            txtlegnme.Enabled = False
            txtaliase.Enabled = False
            comboacctype.Enabled = False
            btndelete1.Enabled = False
        Else
            txtlegnme.Enabled = True
            txtaliase.Enabled = True
            comboacctype.Enabled = True
        End If

        ' code is called last, after every field has been filled from the SMS001 record.
        If Me.ChkAllType.Checked = True Then
            code()
        End If
    End Sub

End Class
End Namespace
