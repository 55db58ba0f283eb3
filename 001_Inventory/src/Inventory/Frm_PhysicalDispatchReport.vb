' Builds a physical-dispatch report from SQL Server and hands it to ks002Lib as HTML, a text file
' or Excel, depending on the output type kept in an INI file. Load sets the date range from the
' server date, restores the output type and turns the user's rights into a letter code.
' btnprint1_Click takes one of two paths: register mode lists dispatch lines in the date range,
' while equipment mode stages per-item quantities for one machine in tempdb.dbo.FGInward001 and
' then derives pending quantities with update1. Both paths rewrite their column layout in R_Set1,
' and a shared tail exports the data recordset with that layout, using t1 to t5 as header lines.
' The check box and radio button handlers set each other, so that only one mode is active at a
' time.
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Public Class Frm_PhysicalDispatchReport
    ''' <summary>
    ''' t1 to t5 are set by btnprint1_Click and passed in this order to every ks002Lib export call;
    ''' t4 is overwritten with the print time just before each export.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim i, j As Integer
    Dim hfqry As String
    Dim sql11 As String
    ''' <summary>
    ''' The output type is read from this INI file on Load and written back on every ComboBox1 text
    ''' change. Both calls use the same two name arguments.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    ''' <summary>
    ''' Filled by Get_Right on Load. Its Printing field decides whether btnprint1 is enabled, both
    ''' here and again at the start of each print click.
    ''' </summary>
    Dim URights As URR
    Private Sub Frm_PhysicalDispatchReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' ServerDate must run first, because the range test below reads ServerDateTime.
        ServerDate()
        ' The from picker always gets fromdate. The to picker gets the server date when that date
        ' lies inside fromdate..todate, otherwise todate. For example, with a server date past
        ' todate, the range shown is the whole fromdate..todate span.
        If (Convert.ToDateTime(ServerDateTime).Date >= fromdate) And (Convert.ToDateTime(ServerDateTime).Date <= todate) Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If

        lblEqpNm.Text = ""
        Panel4.Visible = False
        ' The lookup lists this branch's confirmed equipment whose item type is 'EQP', shown as
        ' Series-DocNo: series "EQ" and DocNo 15 give "EQ-15", because LTRIM removes the padding
        ' that STR adds. btnprint1_Click splits the chosen text on "-", so this format must be
        ' kept.
        GridtxtEQPNM.DbQuery = "SELECT TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) AS EQPNo, TrnEQP.EQPNo AS EqpCode, MstItm.ItemNmE as EqpName  FROM TrnEQP INNER JOIN  MstItm ON TrnEQP.EQPNm = MstItm.CdItem  WHERE TrnEQP.BranchNo='" + branchno.ToString + "' and (TrnEQP.Series IS NOT NULL) AND (TrnEQP.DocNo IS NOT NULL) AND TrnEQP.IsEditDel='C' AND (MstItm.Data = 'EQP')  ORDER BY TrnEQP.Series, TrnEQP.DocNo"
        GridtxtEQPNM.fieldnm = "Series+ '-' + LTRIM(STR( DocNo ))"
        GridtxtEQPNM.TabNm = "TrnEQP"
        GridtxtEQPNM.CheckValue = True


        ' A missing or empty setting falls back to WIN, and any other stored text is used as it
        ' is. Setting ComboBox1.Text runs ComboBox1_TextChanged, which writes the value straight
        ' back to the INI file.
        sValue = INIRead(sPath, "PhyDisp_RPT_Type", "PhyDisp RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        Else
            If sValue = "" Then
                ComboBox1.Text = "WIN"
            Else
                ComboBox1.Text = sValue
            End If
        End If


        ' This runs after the server-date block above and overwrites both pickers, so this
        ' comparison repeats the server-date check to keep the same range.
        If (Convert.ToDateTime(ServerDateTime).Date >= fromdate) And (Convert.ToDateTime(ServerDateTime).Date <= todate) Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If


        ' Rights are looked up for the current user, for the menu item's Tag and for the current
        ' branch.
        Call Get_Right(UserCode, MDIParent1.PhysicalDispatchReportToolStripMenuItem.Tag, branch, 1, URights)

        ' S is a code with one letter per granted right, in a fixed order. For example, add and
        ' print rights only give "AP".
        Dim S As String = ""
        If (URights.Add = 1) Then S += "A"
        If (URights.Edit = 1) Then S += "E"
        If (URights.Del = 1) Then S += "D"
        If (URights.Fshow = 1) Then S += "F"
        If (URights.VEIW = 1) Then S += "V"
        If (URights.Printing = 1) Then S += "P"
        LblRight.Text = S
        ' Printing = 0 disables the button; any other value enables it.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        ' Order matters. Setting rbtAll runs rbtAll_CheckedChanged, which selects equipment mode.
        ' Setting rbtDate next runs gridQry, which checks chkDispatchRegiser and so unchecks
        ' chkEQPName. When both events fire, the form opens in register mode, sorted by date.
        rbtAll.Checked = True
        rbtDate.Checked = True

    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' frmset gets the form only after InitializeComponent has created its controls.
        frmset(Me)
    End Sub

    ''' <summary>
    ''' chkEQPName and chkDispatchRegiser are kept exclusive: checking either one unchecks the
    ''' other. That runs the other handler's unchecked branch once, and that branch sets no check
    ''' box, so the chain stops there.
    ''' </summary>
    Private Sub chkEQPName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEQPName.CheckedChanged
        If chkEQPName.Checked Then
            GridtxtEQPNM.Enabled = True
            chkDispatchRegiser.Checked = False
            GridtxtEQPNM.TextBox1.Focus()
            Panel4.Visible = False
            ' Entering equipment mode resets the status filter to All and clears the register
            ' lookup's query, so no register filter carries over.
            rbtAll.Checked = True
            gridtxtSelective.DbQuery = ""
        Else
            ' Leaving equipment mode clears the chosen machine and shows Panel4 with the register
            ' sort choices.
            GridtxtEQPNM.Enabled = False
            GridtxtEQPNM.TextBox1.Text = ""
            GridtxtEQPNM.gridvis()
            Panel4.Visible = True
            gridtxtSelective.DbQuery = ""

        End If
    End Sub

    Private Sub GridtxtEQPNM_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtEQPNM.TKeyPress
        ' Enter (character code 13) moves focus to the print button, so the user can print
        ' straight after choosing.
        If Asc(e.KeyChar) = 13 Then
            btnprint1.Focus()
        End If
    End Sub

    Private Sub rbpendingphysicaldispatch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbpendingphysicaldispatch.Click
        If rbpendingphysicaldispatch.Checked Then
            rbpendingphysicaldispatch.Checked = False
        End If
    End Sub

    Private Sub rbpendingphysicaldispatch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbpendingphysicaldispatch.CheckedChanged
    End Sub

    ''' <summary>
    ''' On key-up, lblEqpNm shows the highlighted row's number, code and name joined by single
    ''' spaces, each passed through NullStr. Nothing changes when the grid has no rows.
    ''' </summary>
    Private Sub gridtxtEQPnm_DGVKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridtxtEQPNM.DGVKeyUp
        If GridtxtEQPNM.DataGridView1.RowCount > 0 Then
            lblEqpNm.Text = NullStr(GridtxtEQPNM.DataGridView1.Item("EqpNo", GridtxtEQPNM.DataGridView1.CurrentRow.Index).Value) + " " + _
                            NullStr(GridtxtEQPNM.DataGridView1.Item("EqpCode", GridtxtEQPNM.DataGridView1.CurrentRow.Index).Value) + " " + _
                            NullStr(GridtxtEQPNM.DataGridView1.Item("EqpName", GridtxtEQPNM.DataGridView1.CurrentRow.Index).Value)
        End If
    End Sub
    ''' <summary>
    ''' Finishes the staged rows. Null quantities become 0 first; this is needed because a SUM over
    ''' a column that is still all null would make the pending difference null. Pending is then set,
    ''' only on rows where it is still null, to the total inward minus the total dispatched over all
    ''' rows with the same itemname. Negatives are clamped to 0, and every row with zero pending is
    ''' marked 'Yes'. For example, inward 10 with dispatch 12 gives -2, then 0, then 'Yes'.
    ''' </summary>
    Private Sub update1()
        cn1.Execute("update tempdb.dbo.FGInward001 set reqqty='0.00' where reqqty is null")
        cn1.Execute("update tempdb.dbo.FGInward001 set inwqty='0.00' where inwqty is null")
        cn1.Execute("update tempdb.dbo.FGInward001 set dispqty='0.00' where dispqty is null")
        ' Two rows of one item with inward 10 and 5 and dispatch 4 and 0 both get pendqty 15 - 4 =
        ' 11.
        cn1.Execute("update tempdb.dbo.FGInward001 set pendqty= (select (sum(inwqty))-(sum(dispqty)) as PndQty from tempdb.dbo.FGInward001 as F where F.itemname=tempdb.dbo.FGInward001.itemname group by itemname) where pendqty is null")

        cn1.Execute("update tempdb.dbo.FGInward001 set pendqty=0.00 where pendqty < 0")
        cn1.Execute("update tempdb.dbo.FGInward001 set yesorno='Yes' where pendqty=0")
    End Sub
    Private Sub btnprint1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Rights are checked again on each click, so the button stays off for users without print
        ' rights even if something re-enabled it.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        End If

        ' Register mode needs no machine, so it jumps past the check that equipment mode requires
        ' a chosen equipment.
        If chkDispatchRegiser.Checked = True Then
            GoTo OneStepAhead
        End If
        If GridtxtEQPNM.TextBox1.Text = "" Then
            MsgBox("Please Enter The Equipment Name !!", MsgBoxStyle.Information, MsgTitle)

            chkEQPName.Checked = True
            GridtxtEQPNM.TextBox1.Focus()
            Exit Sub
        End If

OneStepAhead:

        Dim rs As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        ' Both dates become day/abbreviated-month/year text and are placed as quoted literals in
        ' the register query.
        Dim toDTT As String = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        Dim FromDTT As String = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        Dim fValue As String

        ' The first MstCmp row's CmpNme becomes header t1. With no company row, the print stops
        ' before anything else runs.
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If rs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)

            rs.Close()
            Exit Sub
        End If
        t1 = rs.Fields("CmpNme").Value

        rs.Close()


        If chkDispatchRegiser.Checked = True Then
            t3 = "Period   : " + FromDTT + " TO " + toDTT + ""
            t5 = ""
            Dim hfqry1 = "Order By "
            Dim hfcheck = ""
            ' An equality filter is added only when the selective box has text and a non-date sort
            ' is chosen. Date sorting adds no filter. Single quotes are doubled so the value stays
            ' inside its SQL literal.
            If gridtxtSelective.TextBox1.Text <> "" Then
                If rbtDate.Checked Then

                ElseIf rbtEqp.Checked Then

                    hfcheck = "And TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) = '" + Replace(gridtxtSelective.TextBox1.Text, "'", "''") + "'"


                ElseIf rbtParty.Checked Then

                    hfcheck = "And MstLedger.LedNmE = '" + Replace(gridtxtSelective.TextBox1.Text, "'", "''") + "'"

                ElseIf rbtItem.Checked Then

                    hfcheck = "And MstItm.ItemNmE = '" + Replace(gridtxtSelective.TextBox1.Text, "'", "''") + "'"


                End If

            End If

            t2 = "Physical Dispatch Register"
            ' The ORDER BY list starts with the chosen sort column and keeps the others as
            ' tiebreakers. When no sort button is checked, the list is the same as for date
            ' sorting.
            If rbtDate.Checked Then
                hfqry1 += " TrnPhysicalDispatch.physicalDispDt, TrnPhysicalDispatch.Series, TrnPhysicalDispatch.PhysicalDispNo,TrnEqp.Series,TrnEqp.DocNo,LedNmE,ItemNmE"
            ElseIf rbtEqp.Checked Then
                hfqry1 += "TrnEqp.Series,TrnEqp.DocNo,TrnPhysicalDispatch.physicalDispDt,TrnPhysicalDispatch.Series,TrnPhysicalDispatch.PhysicalDispNo,LedNmE,ItemNmE"
            ElseIf rbtParty.Checked Then
                hfqry1 += "LedNmE,TrnPhysicalDispatch.physicalDispDt,TrnPhysicalDispatch.Series,TrnPhysicalDispatch.PhysicalDispNo,TrnEqp.Series,TrnEqp.DocNo,ItemNmE"
            ElseIf rbtItem.Checked Then
                hfqry1 += "ItemNmE,TrnPhysicalDispatch.physicalDispDt,TrnPhysicalDispatch.Series,TrnPhysicalDispatch.PhysicalDispNo,TrnEqp.Series,TrnEqp.DocNo,LedNmE"
            Else
                hfqry1 += " TrnPhysicalDispatch.physicalDispDt, TrnPhysicalDispatch.Series, TrnPhysicalDispatch.PhysicalDispNo,TrnEqp.Series,TrnEqp.DocNo,LedNmE,ItemNmE"
            End If
            'TrnPhysicalDispatch.DispatchNo is matched against TrnEQP.Series-TrnEQP.DocNo
            sql = " SELECT TrnPhysicalDispatch.physicalDispDt, TrnPhysicalDispatch.Series,TrnPhysicalDispatch.PhysicalDispNo,Ltrim(Rtrim(TrnPhysicalDispatch.Series))+'-'+Ltrim(Rtrim(TrnPhysicalDispatch.PhysicalDispNo)) As DispNo, TrnPhysicalDispatch.DispatchNo,  MstLedger.LedNmE, MstItm.ItemNmE, " + _
                   "TrnPhysicalDispatchL.ReqQty, TrnPhysicalDispatchL.PendQty, TrnPhysicalDispatchL.Qty,TrnEqp.Series As EqpSeries,TrnEqp.DocNo " + _
                   " FROM TrnPhysicalDispatch INNER JOIN " + _
                   " TrnPhysicalDispatchL ON TrnPhysicalDispatch.EntNo = TrnPhysicalDispatchL.EntNo INNER JOIN " + _
                   " MstLedger ON TrnPhysicalDispatch.CdParty = MstLedger.CdLed INNER JOIN " + _
                   " TrnEQP ON TrnPhysicalDispatch.DispatchNo = LTRIM(RTRIM(TrnEQP.Series)) + '-' + LTRIM(RTRIM(TrnEQP.DocNo)) INNER JOIN " + _
                   " MstItm ON TrnPhysicalDispatchL.CdItem = MstItm.CdItem " + _
                   "Where TrnPhysicalDispatch.IsEditDel='C' and TrnEqp.IseditDel='C' and TrnPhysicalDispatchL.Qty>0 and TrnPhysicalDispatch.physicalDispDt>= '" + FromDTT + "' and TrnPhysicalDispatch.physicalDispDt<= '" + toDTT + "'" + hfcheck + hfqry1

            ' Only confirmed dispatch and equipment entries with a positive quantity, dated within
            ' the picker range (both bounds included), are kept. An empty result stops the print
            ' before R_Set1 is touched.
            rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

            If rs.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()
                Exit Sub
            End If

            ' The "PYDISPReg" layout rows are deleted and rebuilt on every print. In each sort
            ' layout, the sort column is left out of the column list and named instead as the
            ' ninth argument of the Qty row: PhysicalDispDt for date, DispatchNo for equipment,
            ' LedNme for party and ItemNme for item.
            cn1.Execute("Delete From R_Set1 where reportname='" + "PYDISPReg" + "'")

            If rbtDate.Checked Then

                Inst_RSet1("DispNo", "Disp. No.", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("DispatchNo", "Eqp No.", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("LedNme", "Party Name.", 50, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("ItemNme", "Item Name", 50, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("Qty", "Disp Qty", 9, 3, "N", "R", 1, "0.00", "PhysicalDispDt", "", "", "", "N", "", "", "PYDISPReg", "N", "")
            ElseIf rbtEqp.Checked Then
                Inst_RSet1("physicalDispDt", "Date", 12, 1, "D", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("DispNo", "Disp. No.", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("LedNme", "Party Name.", 50, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("ItemNme", "Item Name", 50, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("Qty", "Disp Qty", 9, 3, "N", "R", 1, "0.00", "DispatchNo", "", "", "", "N", "", "", "PYDISPReg", "N", "")
            ElseIf rbtParty.Checked Then
                Inst_RSet1("physicalDispDt", "Date", 12, 1, "D", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("DispNo", "Disp. No.", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("DispatchNo", "Eqp No.", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("ItemNme", "Item Name", 50, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("Qty", "Disp Qty", 9, 3, "N", "R", 1, "0.00", "LedNme", "", "", "", "N", "", "", "PYDISPReg", "N", "")
            ElseIf rbtItem.Checked Then
                Inst_RSet1("physicalDispDt", "Date", 12, 1, "D", "L", 1, "", "", "", "x", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("DispNo", "Disp. No.", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("DispatchNo", "Eqp No.", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("LedNme", "Party Name.", 50, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("Qty", "Disp Qty", 9, 3, "N", "R", 1, "0.00", "ItemNme", "", "", "", "N", "", "", "PYDISPReg", "N", "")
            Else
                Inst_RSet1("DispNo", "Disp. No.", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("DispatchNo", "Eqp No.", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("LedNme", "Party Name.", 50, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("ItemNme", "Item Name", 50, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPReg", "N", "")
                Inst_RSet1("Qty", "Disp Qty", 9, 3, "N", "R", 1, "0.00", "PhysicalDispDt", "", "", "", "N", "", "", "PYDISPReg", "N", "")
            End If

            ' From here, sql selects the layout rows, which the shared tail opens as rs1, while rs
            ' stays open on the dispatch data.
            sql = "select * from R_Set1 where reportName='" + "PYDISPReg" + "' order By AutoNo"
        Else

            If rbtAll.Checked Then
                t2 = "Physical Dispatch Report { All }"
            ElseIf rbtPending.Checked Then
                t2 = "Physical Dispatch Report { Pending }"
            Else
                t2 = "Physical Dispatch Report { Dispatched }"
            End If

            Dim EQPCode As String = ""
            Dim EQPNo As String()
            ' Without a hyphen the print stops. Otherwise the split puts the series in element 0
            ' and the number in element 1, so "EQ-15" gives "EQ" and "15". Any further
            ' hyphen-separated parts are ignored by the queries below.
            If GridtxtEQPNM.TextBox1.Text.Contains("-") = True Then
                EQPNo = GridtxtEQPNM.TextBox1.Text.Split("-")
            Else
                MsgBox("Please Enter Proper Machine No.")
                GridtxtEQPNM.TextBox1.Focus()
                Exit Sub
            End If
            fValue = "SELECT TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) AS EqpNo, MstItm.ItemNmE " + _
                                     "FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem " + _
                                     "WHERE (TrnEQP.Series = " + "'" + Replace(EQPNo(0).ToString, "'", "''") + "'" + ") AND (TrnEQP.DocNo = " + "'" + Replace(EQPNo(1).ToString, "'", "''") + "')" + _
                                     " AND (TrnEQP.IsEditDel = 'C')"
            ' When the equipment exists and is confirmed, EQPCode takes its Series-DocNo as the
            ' server formats it, and t4 takes the equipment line.
            fillreder(fValue, "")
            If dr5.HasRows = True Then
                dr5.Read()
                EQPCode = dr5(0).ToString
                t4 = "Equipment :- " + dr5(0).ToString + "  " + dr5(1).ToString
            End If


            ' The staging source depends on what exists for the typed machine. If there are
            ' confirmed dispatches for it, dispatch lines are used. Otherwise, if there are
            ' confirmed inward entries, inward lines are used. Otherwise the equipment's own part
            ' list is used. t5 stays empty only in the first case.
            fValue = "SELECT TrnPhysicalDispatch.DispatchNo, MstLedger.LedNmE FROM TrnPhysicalDispatch INNER JOIN " + _
                                     "MstLedger ON TrnPhysicalDispatch.CdParty = MstLedger.CdLed WHERE (TrnPhysicalDispatch.DispatchNo = '" + Replace(GridtxtEQPNM.TextBox1.Text, "'", "''") + "') AND " + _
                                     "(TrnPhysicalDispatch.IsEditDel = 'C') GROUP BY TrnPhysicalDispatch.DispatchNo, MstLedger.LedNmE "
            fillreder(fValue, "")
            If dr5.HasRows = True Then
                dr5.Read()
                ' From here EQPCode holds the DispatchNo, which the insert below filters on.
                EQPCode = dr5(0).ToString

                t5 = ""
                ' Staging starts empty each time. Dispatched Qty is summed per item, ReqQty,
                ' status and weight, while InwQty is left null.
                sql = "delete from tempdb.dbo.FGInward001"
                cn1.Execute(sql)

                fValue = "Insert into Tempdb.dbo.FGInward001(CdItem,ItemNo,ItemName,Unit,ReqQty,DispQty,YesORNO,Weight) " + _
                                  "Select TrnPhysicalDispatchL.CdItem, MstItm.ItemNo, MstItm.ItemNmE, " + _
                                  "MstItm.Unit, TrnPhysicalDispatchL.ReqQty, SUM(TrnPhysicalDispatchL.Qty) AS Qty, TrnPhysicalDispatchL.DispStatus, " + _
                                  "TrnPhysicalDispatchL.Weight From TrnPhysicalDispatchL Inner Join " + _
                                  "TrnPhysicalDispatch On TrnPhysicalDispatchL.EntNo = TrnPhysicalDispatch.EntNo " + _
                                  "Inner Join MstItm On TrnPhysicalDispatchL.CdItem = MstItm.CdItem " + _
                                  "Where TrnPhysicalDispatch.DispatchNo = '" + Replace(EQPCode, "'", "''") + "' And TrnPhysicalDispatch.IsEditDel = 'C' " + _
                                  "Group By TrnPhysicalDispatchL.CdItem, MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, TrnPhysicalDispatchL.ReqQty, " + _
                                  "TrnPhysicalDispatchL.DispStatus, TrnPhysicalDispatchL.Weight "
                cn1.Execute(fValue)

                ' A pass through Tmp_PhysicalDispatch merges rows that differ only in ReqQty,
                ' summing ReqQty and DispQty. For example, ReqQty 5 with Qty 2 and ReqQty 3 with
                ' Qty 1 become one row with ReqQty 8 and DispQty 3.
                sql = "Delete from tempdb.dbo.Tmp_PhysicalDispatch"
                cn1.Execute(sql)

                sql = " Insert Into tempdb.dbo.Tmp_PhysicalDispatch(CdItem,ItemNo,ItemName,Unit,ReqQty,InwQty,DispQty,YesORNO,Weight) select CdItem,ItemNo,ItemName,Unit,sum(ReqQty) As ReqQty,sum(InwQty) As InwQty , sum(DispQty) As DispQty,YesORNO,Weight FROM tempdb.dbo.FGInward001 group by CdItem,ItemNo,ItemName,Unit,YesORNO,Weight"
                cn1.Execute(sql)
                sql = "delete from tempdb.dbo.FGInward001"
                cn1.Execute(sql)


                sql = " Insert into Tempdb.dbo.FGInward001(CdItem,ItemNo,ItemName,Unit,ReqQty,InwQty,DispQty,YesORNO,Weight) select CdItem,ItemNo,ItemName,Unit,ReqQty,InwQty,DispQty,YesORNO,Weight from tempdb.dbo.Tmp_PhysicalDispatch"
                cn1.Execute(sql)
                cn1.Execute("update tempdb.dbo.FGInward001 set inwqty='0.00' where inwqty is null")

                'Only entries that are not deleted (TrnFGIInward.IsEditDel = 'C')
                fValue = " UPDATE    tempdb.dbo.FGInward001 " + _
                              "SET InwQty = (SELECT SUM(isnull(TrnFGIInwardL.InwQty,0)) AS InwQty " + _
                              " FROM TrnFGIInwardL INNER JOIN " + _
                              "TrnFGIInward ON TrnFGIInwardL.EntNo = TrnFGIInward.Entno " + _
                              " WHERE (TrnFGIInward.EQPNo = '" + Replace(EQPCode.ToString, "'", "''") + "') AND (TrnFGIInward.IsEditDel = 'C' AND TrnFGIInwardL.CdItem = tempdb.dbo.FGInward001.cditem) " + _
                              " GROUP BY TrnFGIInwardL.CdItem)"
                ' The correlated subquery returns null for items with no confirmed inward lines
                ' for this machine, so the zero fill below has to run again afterwards.
                cn1.Execute(fValue)
                cn1.Execute("update tempdb.dbo.FGInward001 set inwqty='0.00' where inwqty is null")


                ' Adds quantities issued to the machine: PQty from 'MACH' issues in this branch
                ' whose MachineId equals the typed text, for item-type 'ITM' rows. The CASE turns
                ' "no matching issue" into 0, so InwQty stays numeric; inward 10 plus issued 4
                ' gives 14.
                sql = " Update Tempdb.dbo.FGInward001 Set " + _
                      "Tempdb.dbo.FGInward001.InwQty = InwQty + " + _
                      "(select abc = CASE WHEN  sum(TrnSubIssueL.PQty)IS NOT NULL THEN sum(TrnSubIssueL.PQty) Else 0 End " + _
                      "from TrnSubIssueL, TrnIssue ,Mstitm " + _
                      "where (TrnIssue.IsEditDel = 'C' Or TrnIssue.IsEditDel='P') And MstItm.Data = 'ITM' and  " + _
                      "TrnIssue.EntNo = TrnSubIssueL.EntNo " + _
                      "AND TrnSubIssueL.CdItem = MstItm.CdItem " + _
                      "AND TrnSubIssueL.CdItem = Tempdb.dbo.FGInward001.CdItem " + _
                      "And TrnIssue.IssueTyp='MACH' " + _
                      "and TrnIssue.BranchNo='" + branchno.ToString + "' " + _
                      "and TrnIssue.MachineId = '" + Replace(GridtxtEQPNM.TextBox1.Text, "'", "''") + "')"
                cn1.Execute(sql)


                ' Pending now comes out as inward plus issued, minus dispatched.
                update1()

            Else
                fValue = "SELECT EQPNo FROM TrnFGIInward WHERE EQPNo = '" + Replace(GridtxtEQPNM.TextBox1.Text, "'", "''") + "' AND IsEditDel = 'C'"
                fillreder(fValue, "")

                If dr5.HasRows = True Then
                    dr5.Read()
                    EQPCode = dr5(0).ToString
                    t5 = "Dose Not Dispatch on This Machine"

                    cn1.Execute("delete from tempdb.dbo.FGInward001")

                    ' DispQty is not inserted here, so update1 sets it to 0 and pending equals the
                    ' inward plus issued quantity.
                    fValue = "Insert into Tempdb.dbo.FGInward001(CdItem,ItemNo,ItemName,Unit,ReqQty,InwQty,YesORNO,Weight) SELECT TrnFGIInwardL.CdItem, MstItm.ItemNo, MstItm.ItemNmE," + _
                             "MstItm.Unit, TrnFGIInwardL.ReqQty, TrnFGIInwardL.InwQty, TrnFGIInwardL.YesOrNo, ROUND(MstItm.ItWeight, 2) AS Weight" + _
                             " FROM TrnFGIInward INNER JOIN" + _
                             " TrnFGIInwardL ON TrnFGIInward.Entno = TrnFGIInwardL.EntNo INNER JOIN" + _
                             " MstItm ON TrnFGIInwardL.CdItem = MstItm.CdItem" + _
                             " WHERE (TrnFGIInward.EQPNo = '" + Replace(EQPCode, "'", "''") + "') AND (TrnFGIInward.IsEditDel = 'C')"

                    cn1.Execute(fValue)
                    cn1.Execute("update tempdb.dbo.FGInward001 set inwqty='0.00' where inwqty is null")

                    'Only issues that are not deleted (TrnIssue.IsEditDel = 'C' or TrnIssue.IsEditDel='P')
                    sql = " Update Tempdb.dbo.FGInward001 Set " + _
                         "Tempdb.dbo.FGInward001.InwQty = InwQty + " + _
                         "(select abc = CASE WHEN  sum(TrnSubIssueL.PQty)IS NOT NULL THEN sum(TrnSubIssueL.PQty) Else 0 End " + _
                         "from TrnSubIssueL, TrnIssue ,Mstitm where (TrnIssue.IsEditDel = 'C' or TrnIssue.IsEditDel='P') And MstItm.Data = 'ITM' and  " + _
                         "TrnIssue.EntNo = TrnSubIssueL.EntNo " + _
                         "AND TrnSubIssueL.CdItem = MstItm.CdItem " + _
                         "AND TrnSubIssueL.CdItem = Tempdb.dbo.FGInward001.CdItem " + _
                         "And TrnIssue.IssueTyp='MACH' " + _
                         "and TrnIssue.BranchNo='" + branchno.ToString + "' " + _
                         "and TrnIssue.MachineId = '" + Replace(GridtxtEQPNM.TextBox1.Text, "'", "''") + "')"

                    cn1.Execute(sql)

                    update1()
                Else
                    t5 = "Dose Not Inward and Dispatch on This Machine"

                    cn1.Execute("delete from tempdb.dbo.FGInward001")

                    ' Required quantities come from the equipment lines' UQty, joined to items
                    ' through PartNo = ItemNo rather than through CdItem.
                    fValue = "Insert into Tempdb.dbo.FGInward001(CdItem,ItemNo,ItemName,Unit,ReqQty,YesORNO,Weight) SELECT MstItm.CdItem, MstItm.ItemNo, MstItm.ItemNmE, " + _
                             "MstItm.Unit, TrnEQPL.UQty AS ReqQty, TrnEQPL.YESORNO, MstItm.ItWeight AS Weight FROM TrnEQP INNER JOIN " + _
                             "TrnEQPL ON TrnEQP.EntNo = TrnEQPL.EntNo INNER JOIN  MstItm ON TrnEQPL.PartNo = MstItm.ItemNo " + _
                             "WHERE (TrnEQP.Series = '" + Replace(EQPNo(0).ToString, "'", "''") + "') AND (TrnEQP.DocNo = '" + Replace(EQPNo(1).ToString, "'", "''") + "') AND (TrnEQP.IsEditDel = 'C')"
                    cn1.Execute(fValue)
                    cn1.Execute("update tempdb.dbo.FGInward001 set inwqty='0.00' where inwqty is null")

                    'Only issues that are not deleted (TrnIssue.IsEditDel = 'C' or TrnIssue.IsEditDel='P')
                    sql = " Update Tempdb.dbo.FGInward001 Set " + _
                        "Tempdb.dbo.FGInward001.InwQty = InwQty + " + _
                        "(select abc = CASE WHEN  sum(TrnSubIssueL.PQty)IS NOT NULL THEN sum(TrnSubIssueL.PQty) Else 0 End " + _
                        "from TrnSubIssueL, TrnIssue ,Mstitm where (TrnIssue.IsEditDel = 'C' or TrnIssue.IsEditDel='P') And MstItm.Data = 'ITM' and  " + _
                        "TrnIssue.EntNo = TrnSubIssueL.EntNo " + _
                        "AND TrnSubIssueL.CdItem = MstItm.CdItem " + _
                        "AND TrnSubIssueL.CdItem = Tempdb.dbo.FGInward001.CdItem " + _
                        "And TrnIssue.IssueTyp='MACH' " + _
                        "and TrnIssue.BranchNo='" + branchno.ToString + "' " + _
                        "and TrnIssue.MachineId = '" + Replace(GridtxtEQPNM.TextBox1.Text, "'", "''") + "')"

                    cn1.Execute(sql)


                    update1()

                    ' A row with nothing inward, issued or dispatched gets pendqty 0, so update1
                    ' sets it to 'Yes'; this line then turns it back to 'No'.
                    cn1.Execute("update tempdb.dbo.FGInward001 set yesorno='No' where pendqty=0 AND InwQty=0") 'status follows the inward quantity
                End If
            End If

            Dim Existqry2 As String = ""

            ' All returns every staged row. Pending keeps rows with pendqty > 0. Dispatched keeps
            ' rows with DispQty > 0 and takes the item's nonzero inwqty, using '0' when there is
            ' none.
            If rbtAll.Checked Then
                fValue = "select itemno,itemname,unit,sum(reqqty) as ReqQty,sum(inwqty) As InwQty,sum(dispqty) As DispQty, PendQty,yesorno as DispStatus,Weight from tempdb.dbo.FGInward001 " + Existqry2 + " group by itemno,itemname,unit,yesorno,weight,pendqty order by itemname "
            ElseIf rbtPending.Checked Then
                fValue = "select itemno,itemname,unit,sum(reqqty) as ReqQty,sum(inwqty) As InwQty,sum(dispqty) As DispQty, PendQty,yesorno as DispStatus,Weight from tempdb.dbo.FGInward001 where pendqty > 0 group by itemno,itemname,unit,yesorno,weight,pendqty order by itemname "
            ElseIf rbtDispatch.Checked Then
                fValue = "select itemno,itemname,unit,sum(reqqty) as ReqQty,isnull((select inwqty from tempdb.dbo.FGInward001 as F where inwqty <> 0 and f.cditem=tempdb.dbo.FGInward001.cditem),'0') as inwqty, sum(dispqty) As DispQty, PendQty,yesorno as DispStatus,Weight from tempdb.dbo.FGInward001 where DispQty > 0 group by cditem,itemno,itemname,unit,yesorno,weight,pendqty,inwqty order by itemname"
            End If


            rs.Open(fValue, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If rs.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()

                Exit Sub
            Else


                ' The "PYDISPR" layout is rebuilt on every print. The quantity columns follow the
                ' status choice: All shows inward, dispatch and pending; Pending shows only
                ' pending; Dispatched shows only dispatch. Weight is left out only for Pending.
                cn1.Execute("Delete From R_Set1 where reportname='" + "PYDISPR" + "'")
                Inst_RSet1("itemno", "ITEM NO", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPR", "N", "")
                Inst_RSet1("itemname", "ITEM NAME", 40, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPR", "N", "")
                Inst_RSet1("Unit", "UNIT", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PYDISPR", "N", "")
                Inst_RSet1("ReqQty", "REQ. QTY", 8, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "PYDISPR", "N", "")
                If rbtAll.Checked Then
                    Inst_RSet1("InwQty", "INWARD / ISSUE QTY", 8, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "PYDISPR", "N", "")
                    Inst_RSet1("DispQty", "DISPATCH QTY", 9, 4, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "PYDISPR", "N", "")
                    Inst_RSet1("PendQty", "DISPATCH PENDING QTY", 9, 4, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "PYDISPR", "N", "")
                ElseIf rbtPending.Checked = True Then
                    Inst_RSet1("PendQty", "DISPATCH PENDING QTY", 9, 4, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "PYDISPR", "N", "")
                Else
                    Inst_RSet1("DispQty", "DISPATCH QTY", 9, 4, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "PYDISPR", "N", "")
                End If
                Inst_RSet1("DispStatus", "DISPATCH STATUS", 10, 6, "T", "L", 1, "", "", "", "", "", "", "", "", "PYDISPR", "N", "")
                If rbtPending.Checked = False Then
                    Inst_RSet1("Weight", "WEIGHT", 8, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "PYDISPR", "N", "")
                End If
                sql = "select * from R_Set1 where reportName='" + "PYDISPR" + "' order By AutoNo"

                ' The equipment report prints no period line.
                t3 = ""
            End If

        End If

        ' Shared tail for both paths: rs1 holds the layout rows, given to Set_Repot_Format before
        ' export, and rs holds the report data.
        rs1.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If rs1.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs1.Close()
            rs.Close()
            Exit Sub
        Else
            ks002Lib.Set_Repot_Format(rs1)
            ' iERepoFileName is set to the same path that HTML_Export writes below.
            iERepoFileName = "C:\temp1\2.html"
            Call ServerDate() 'server date and time for the print-out
            ' WIN writes HTML and shows FrmBrowser with PL "L". DOS writes a text file and starts
            ' dpnt.exe on it. EXCEL calls Excel_Export. For any other text, nothing is exported,
            ' but both recordsets are still closed.
            If ComboBox1.Text = "WIN" Then
                t4 = "Print-Out Date Time : " + ServerDateTime.ToString + ""
                ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 1, "", "", Nothing, Nothing, Nothing, 8, "L")
                FrmBrowser.PL = "L"
                FrmBrowser.Show()
            ElseIf ComboBox1.Text = "DOS" Then
                t4 = "Print-Out Date Time : " + ServerDateTime.ToString + ""
                ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
            ElseIf ComboBox1.Text = "EXCEL" Then
                t4 = "Print-Out Date Time : " + ServerDateTime.ToString + ""
                ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
            End If
            rs.Close()
            rs1.Close()

        End If
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each text change is saved at once. An empty box is stored as WIN, which matches the fallback
    ''' used on Load.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "PhyDisp_RPT_Type", "PhyDisp RPT Type", "WIN")
        Else
            INIWrite(sPath, "PhyDisp_RPT_Type", "PhyDisp RPT Type", ComboBox1.Text)
        End If
    End Sub

    ''' <summary>
    ''' Every paint of the form and its panels is passed on to FormRePaint or GropboxRePaint.
    ''' </summary>
    Private Sub Frm_PhysicalDispatchReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub
    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub
    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub
    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub
    ''' <summary>
    ''' Entering register mode unchecks equipment mode, shows the sort choices and defaults to date
    ''' order. The lookup grid is emptied and shrunk to the height of its text box, so only the box
    ''' shows.
    ''' </summary>
    Private Sub chkDispatchRegiser_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDispatchRegiser.CheckedChanged
        If chkDispatchRegiser.Checked Then
            chkEQPName.Checked = False
            Panel4.Visible = True
            rbtDate.Checked = True
            gridtxtSelective.DataGridView1.DataSource = Nothing
            gridtxtSelective.Height = gridtxtSelective.TextBox1.Height
        Else
            Panel4.Visible = False
        End If


    End Sub

    ''' <summary>
    ''' Configures gridtxtSelective for the checked sort button. Date sorting needs no value, so the
    ''' box is disabled. Equipment lists this branch's confirmed equipment in the same Series-DocNo
    ''' form, while Party and Item list names that appear on confirmed dispatches. Every branch
    ''' forces register mode.
    ''' </summary>
    Private Sub gridQry()
        gridtxtSelective.Enabled = True
        gridtxtSelective.TextBox1.Text = ""
        If rbtDate.Checked Then
            gridtxtSelective.Enabled = False

            chkDispatchRegiser.Checked = True
            chkEQPName.Checked = False
        ElseIf rbtEqp.Checked Then

            gridtxtSelective.DbQuery = "SELECT TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) AS EQPNo, TrnEQP.EQPNo AS EqpCode, MstItm.ItemNmE as EqpName  FROM TrnEQP INNER JOIN  MstItm ON TrnEQP.EQPNm = MstItm.CdItem  WHERE TrnEQP.BranchNo='" + branchno.ToString + "' and (TrnEQP.Series IS NOT NULL) AND (TrnEQP.DocNo IS NOT NULL) AND TrnEQP.IsEditDel='C' AND (MstItm.Data = 'EQP')  ORDER BY TrnEQP.Series, TrnEQP.DocNo"
            gridtxtSelective.fieldnm = "Series+ '-' + LTRIM(STR( DocNo ))"
            gridtxtSelective.TabNm = "TrnEQP"
            gridtxtSelective.CheckValue = True
            chkDispatchRegiser.Checked = True
            chkEQPName.Checked = False
        ElseIf rbtParty.Checked Then

            gridtxtSelective.DbQuery = "SELECT DISTINCT MstLedger.LedNmE FROM TrnPhysicalDispatch INNER JOIN " + _
                            "MstLedger ON TrnPhysicalDispatch.CdParty = MstLedger.CdLed WHERE (TrnPhysicalDispatch.IsEditDel = 'C') ORDER BY MstLedger.LedNmE"
            gridtxtSelective.fieldnm = "MstLedger.LedNmE"
            gridtxtSelective.TabNm = "MstLedger"
            gridtxtSelective.CheckValue = True
            chkDispatchRegiser.Checked = True
            chkEQPName.Checked = False
        ElseIf rbtItem.Checked Then

            gridtxtSelective.DbQuery = "SELECT DISTINCT MstItm.ItemNmE FROM TrnPhysicalDispatchL INNER JOIN " + _
                            "MstItm ON TrnPhysicalDispatchL.CdItem = MstItm.CdItem INNER JOIN TrnPhysicalDispatch ON TrnPhysicalDispatchL.EntNo = TrnPhysicalDispatch.EntNo WHERE (TrnPhysicalDispatch.IsEditDel = 'C') ORDER BY MstItm.ItemNmE"


            gridtxtSelective.fieldnm = "MstItm.ItemNmE"
            gridtxtSelective.TabNm = "MstItm"
            gridtxtSelective.CheckValue = True
            chkDispatchRegiser.Checked = True
            chkEQPName.Checked = False
        End If
        gridtxtSelective.TextBox1.Focus()

    End Sub
    ''' <summary>
    ''' This one handler serves four buttons, so it runs for both the button losing and the button
    ''' gaining the check. gridQry reads only the current checked state, so both runs end the same
    ''' way.
    ''' </summary>
    Private Sub rbtDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtItem.CheckedChanged, rbtEqp.CheckedChanged, rbtDate.CheckedChanged, rbtParty.CheckedChanged
        gridtxtSelective.DataGridView1.DataSource = Nothing
        gridtxtSelective.Height = gridtxtSelective.TextBox1.Height
        gridQry()
    End Sub
    ''' <summary>
    ''' Only rbtAll's event is wired here. It branches on whichever status button is checked at that
    ''' moment, and each status button forces equipment mode.
    ''' </summary>
    Private Sub rbtAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtAll.CheckedChanged
        If rbtAll.Checked Then
            chkDispatchRegiser.Checked = False
            chkEQPName.Checked = True
        ElseIf rbtPending.Checked Then
            chkDispatchRegiser.Checked = False
            chkEQPName.Checked = True
        ElseIf rbtDispatch.Checked Then
            chkDispatchRegiser.Checked = False
            chkEQPName.Checked = True
        End If


    End Sub


    Private Sub gridtxtSelective_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtSelective.TKeyPress
        ' Enter moves focus to the print button.
        If e.KeyChar = Chr(13) Then
            btnprint1.Focus()
        End If
    End Sub

End Class
End Namespace
