' Builds a finished-goods stock report and sends it to an HTML, text or Excel output. On load the
' form fills its item lookup, date pickers, output type and item-name column width, the last two
' read from an INI file, and reads the user's rights, which decide whether printing is enabled.
' The print button refills the shared scratch table Rpt_FinishedGoodsItem_Stock through a fixed
' sequence of SQL statements on cn1, in either a godown (manufacturing) mode or a
' store-plus-manufacturing mode. It then writes column-layout rows for report name FGISR into
' R_Set1 and passes the data and layout recordsets to ks002Lib. Each UPDATE adds onto values that
' an earlier statement reset, so the order of the statements matters.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Public Class Frm_FinishedGoodsStockReport

    ''' <summary>
    ''' Report header lines passed to every export call: t1 gets the company name, t2 the date
    ''' range, t3 the print time and t5 the title. t2 is assigned only in store mode, and because it
    ''' is a field it keeps any value from an earlier print.
    ''' </summary>
    Dim t1 As String, t2 As String, t3 As String, t4 As String, t5 As String
    ''' <summary>
    ''' Used only by GetFGICode, on the SqlClient connection cn rather than the ADODB connection cn1
    ''' that the report queries use.
    ''' </summary>
    Dim cmd As SqlCommand, dr As SqlDataReader
    Dim hfqry As String
    ''' <summary>
    ''' INI file that stores the output type and item-name width between sessions.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String

    ''' <summary>
    ''' Filled by Get_Right during Load. Its Printing flag enables btnprint1 at load time and is
    ''' checked again on every click.
    ''' </summary>
    Dim URights As URR

    Private Sub Frm_FinishedGoodsStockReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The lookup offers the same two sources that the godown-mode print inserts: items in the
        ' finished-goods category and items listed on DI rows of MSTEQPL.
        gridtxtFGINm.DbQuery = "Select ItemNmE FROM MstItm where ((Data = 'ITM' AND ItCate='FINISH GOODS') OR CDITEM IN (SELECT ITEMCODE  FROM MSTEQPL WHERE DATA='DI')) order by ItemNmE"
        gridtxtFGINm.fieldnm = "ItemNmE"
        gridtxtFGINm.TabNm = "MstItm"
        gridtxtFGINm.CheckValue = True

        ' Called before the pickers are set, because the branch below reads fromdate, todate and
        ' ServerDateTime.
        ServerDate()

        ' If the current time falls inside the fromdate..todate period, the end picker defaults to
        ' the server's current date. Otherwise it shows the period's end date.
        If Now >= fromdate And Now <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If

        ' A missing value and "WIN" both give WIN, and any other stored text is shown as it is.
        ' Setting ComboBox1.Text fires ComboBox1_TextChanged, which writes the value back to the
        ' INI.
        sValue = INIRead(sPath, "FGSR_RPT_Type", "FGSR RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If
        ' Width of the Item Name report column, defaulting to 25. Setting the text fires
        ' ItmSZ_TextChanged, which writes it back.
        sValue = INIRead(sPath, "FGSR_Itm_SZ", "FGSR Itm SZ", "")
        If sValue = "25" Then
            ItmSZ.Text = "25"
        ElseIf sValue = "" Then
            ItmSZ.Text = "25"
        Else
            ItmSZ.Text = sValue
        End If
        ' Repeats chkFinishedGoodsItem_CheckedChanged so the lookup's enabled state matches the
        ' checkbox before the user changes anything.
        If chkFinishedGoodsItem.Checked = True Then
            chkfinishinwstorestock.Checked = False
            gridtxtFGINm.Enabled = True
            gridtxtFGINm.TextBox1.Focus()
        Else
            gridtxtFGINm.Enabled = False
            gridtxtFGINm.TextBox1.Text = ""
            gridtxtFGINm.gridvis()
        End If

        'UChek Rights
        Get_Right(UserCode, MDIParent1.FinishGoodsItemStockToolStripMenuItem.Tag, branch, 1, URights)
        ' Builds a rights summary from one letter per granted right, in the fixed order A, E, D,
        ' F, V, P. For example, Add and Printing alone give "AP".
        Dim StrRights As String = ""
        If URights.Add = 1 Then StrRights &= "A"
        If URights.Edit = 1 Then StrRights &= "E"
        If URights.Del = 1 Then StrRights &= "D"
        If URights.Fshow = 1 Then StrRights &= "F"
        If URights.VEIW = 1 Then StrRights &= "V"
        If URights.Printing = 1 Then StrRights &= "P"
        'UChek Rights
        LblRight.Text = StrRights

        ' A Printing value of 0 disables printing, and any other value enables it.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        If URights.Edit = 0 And URights.Add = 0 Then

        Else

        End If

        ' The panel follows whether the store-stock option is visible, so it is hidden along with
        ' that option.
        If chkfinishinwstorestock.Visible = True Then
            Panel6.Visible = True
        Else
            Panel6.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' frmset runs after InitializeComponent so that the form's controls already exist when it is
    ''' applied.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        frmset(Me)
    End Sub

    ''' <summary>
    ''' Checking this option clears the store option, whose handler clears this one only when it
    ''' becomes checked, so the two handlers do not loop. Unchecking it disables the lookup and
    ''' empties its text, so the next print covers all items.
    ''' </summary>
    Private Sub chkFinishedGoodsItem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFinishedGoodsItem.CheckedChanged
        If chkFinishedGoodsItem.Checked = True Then
            chkfinishinwstorestock.Checked = False
            gridtxtFGINm.Enabled = True
            gridtxtFGINm.TextBox1.Focus()
        Else
            gridtxtFGINm.Enabled = False
            gridtxtFGINm.TextBox1.Text = ""
            gridtxtFGINm.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' Rights are checked again at click time before any table is changed.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then Exit Sub
        Dim sTmp As ADODB.Recordset, sTmp1 As ADODB.Recordset
        Dim rptdate As String, rptfromdate As String

        sTmp = New ADODB.Recordset
        sTmp1 = New ADODB.Recordset

        ' Dates are formatted as day, abbreviated month name and four-digit year. The store-mode
        ' queries embed this text directly as date literals.
        rptdate = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        rptfromdate = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")

        ' Only the first company row is used. With no company row the print stops before the
        ' scratch table is touched.
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        sTmp.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

        If chkfinishinwstorestock.Checked Then
            t2 = "DATE : " & rptfromdate & " TO " & rptdate & ""
        End If

        If sTmp.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            sTmp.Close()
            Exit Sub
        Else
            t1 = sTmp.Fields("CmpNme").Value
            sTmp.Close()
        End If

        ' Godown mode. Rows come from finished-goods items and DI equipment lines, and no date
        ' range is applied to any of the sums below.
        If chkFinishedGoodsItem.Checked = True Then

            If gridtxtFGINm.TextBox1.Text <> "" Then
                hfqry = " AND CdItem = " + GetFGICode(gridtxtFGINm.TextBox1.Text)
            End If

            ' The scratch table is emptied on every run, so each print starts from a clean table
            ' that both modes share.
            sql = "delete from Rpt_FinishedGoodsItem_Stock"
            cn1.Execute(sql)
            ' In detail mode there is one row per item per machine number, taken from completed
            ' TrnEQP entries and built as trimmed Series, a hyphen, then DocNo. For example,
            ' series "A" with DocNo 12 gives "A-12". Summary mode has one row per finished-goods
            ' item.
            If chkDetail.Checked = True Then
                sql = " Insert into Rpt_FinishedGoodsItem_Stock(CDEQP,EQPNM,MCNNO)  SELECT DISTINCT MstItm.CdItem, MstItm.ItemNmE, LTRIM(RTRIM(TrnEQP.Series)) + '-' + LTRIM(RTRIM(STR(TrnEQP.DocNo))) AS MCNNO  FROM TrnEQP INNER JOIN  TrnEQPL ON TrnEQP.EntNo = TrnEQPL.EntNo INNER JOIN  MstItm ON TrnEQPL.ItemCode = MstItm.CdItem  WHERE (TrnEQP.IsEditDel = 'C') And MstItm.Data='ITM' AND MstItm.ItCate='FINISH GOODS' ORDER BY MstItm.ItemNmE"
            Else
                sql = "Insert into Rpt_FinishedGoodsItem_Stock(CDEQP,EQPNM) Select CdItem,ItemNmE from MstItm where Data='ITM' AND ItCate='FINISH GOODS'"
            End If
            cn1.Execute(sql)

            ' Adds DI items from MstEQPL that are not already present. It must run after the first
            ' insert because its NOT IN reads the table. Detail mode tests item code plus machine
            ' number together, and summary mode tests item code alone.
            If chkDetail.Checked = True Then
                sql = "Insert into Rpt_FinishedGoodsItem_Stock(CDEQP,EQPNM,MCNNO)  SELECT MstItm.CdItem, MstItm.ItemNmE, LTRIM(RTRIM(TrnEQP.Series)) + '-' + LTRIM(RTRIM(STR(TrnEQP.DocNo))) AS MCNNO  FROM MstEQPL LEFT OUTER JOIN  MstItm ON MstEQPL.ItemCode = MstItm.CdItem INNER JOIN  TrnEQP ON MstEQPL.CdItem = TrnEQP.EQPNm  WHERE (MstEQPL.Data = 'DI' AND LTRIM(RTRIM(MstItm.CdItem))+LTRIM(RTRIM(TrnEQP.Series)) + '-' + LTRIM(RTRIM(STR(TrnEQP.DocNo))) NOT IN  (SELECT LTRIM(RTRIM(CdEqp))+LTRIM(RTRIM(MCNNO)) FROM Rpt_FinishedGoodsItem_Stock))  GROUP BY MstItm.CdItem, MstItm.ItemNmE, LTRIM(RTRIM(TrnEQP.Series)) + '-' + LTRIM(RTRIM(STR(TrnEQP.DocNo)))"
            Else
                sql = "Insert into Rpt_FinishedGoodsItem_Stock(CDEQP,EQPNM)  SELECT MstItm.CdItem , MstItm.ItemNmE  FROM MstEQPL INNER JOIN  MstItm ON MstEQPL.ItemCode = MstItm.CdItem  WHERE MstEQPL.Data = 'DI'  And MstItm.Cditem Not In (Select CdEqp From Rpt_FinishedGoodsItem_Stock) GROUP BY MstItm.CdItem, MstItm.ItemNmE "
            End If

            cn1.Execute(sql)

            ' Zeroes every figure so the following "column = column + subquery" updates add onto 0
            ' rather than onto leftovers.
            sql = " Update Rpt_FinishedGoodsItem_Stock set OpnQty=0,OpnAmt = 0.00,MenuQty=0,MenuAmt=0.00,SaleQty=0,SaleAmt=0,DispatchQty=0,DispatchAmt=0.00,ClosingQty=0,ClosingAmt=0.00"
            cn1.Execute(sql)

            t5 = "Godown Stock Report"

            If chkDetail.Checked = True Then
                ' MenuQty is the sum of positive inward quantities from completed FGI inward
                ' entries, matched to the row by item name. In detail mode it is also matched by
                ' machine number against EQPNo. The CASE turns an empty sum into 0.
                sql = "UPDATE Rpt_FinishedGoodsItem_Stock SET MenuQty = MenuQty + (SELECT abc = CASE WHEN SUM(TrnFGIInwardL.InwQty) IS NOT NULL THEN SUM(TrnFGIInwardL.InwQty) ELSE 0 END FROM TrnFGIInwardL INNER JOIN MstItm ON TrnFGIInwardL.CdItem = MstItm.CdItem INNER JOIN TrnFGIInward ON TrnFGIInwardL.EntNo = TrnFGIInward.Entno WHERE (TrnFGIInward.IsEditDel = 'C') AND TrnFGIInwardL.InwQty > 0  AND (Rpt_FinishedGoodsItem_Stock.EQPNM = MstItm.ItemNmE AND Rpt_FinishedGoodsItem_Stock.MCNNO = TrnFGIInward.EQPNo))"
            Else
                sql = "UPDATE Rpt_FinishedGoodsItem_Stock SET MenuQty = MenuQty + (SELECT abc = CASE WHEN SUM(TrnFGIInwardL.InwQty) IS NOT NULL THEN SUM(TrnFGIInwardL.InwQty) ELSE 0 END FROM TrnFGIInwardL INNER JOIN MstItm ON TrnFGIInwardL.CdItem = MstItm.CdItem INNER JOIN TrnFGIInward ON TrnFGIInwardL.EntNo = TrnFGIInward.Entno WHERE (TrnFGIInward.IsEditDel = 'C') AND TrnFGIInwardL.InwQty > 0 AND Rpt_FinishedGoodsItem_Stock.EQPNM = MstItm.ItemNmE)"
            End If
            cn1.Execute(sql)

            If chkDetail.Checked = True Then
                ' SaleQty is the sum of PQty on MACH-type issues with status C or P for the
                ' current branch. In detail mode the issue's MachineId must also equal the row's
                ' machine number.
                sql = "Update Rpt_FinishedGoodsItem_Stock SET SaleQty = SaleQty + (select abc = CASE WHEN  sum(TrnSubIssueL.PQty)IS NOT NULL THEN sum(TrnSubIssueL.PQty) Else 0 End from TrnSubIssueL, TrnIssue ,Mstitm where (TrnIssue.IsEditDel = 'C' Or TrnIssue.IsEditDel = 'P') And MstItm.Data = 'ITM' and  TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem AND TrnSubIssueL.CdItem = Rpt_FinishedGoodsItem_Stock.CDEQP AND TrnIssue.MachineId = Rpt_FinishedGoodsItem_Stock.MCNNO And TrnIssue.IssueTyp='MACH' and TrnIssue.BranchNo='" & branchno.ToString & "')"
            Else
                sql = "Update Rpt_FinishedGoodsItem_Stock SET SaleQty = SaleQty + (select abc = CASE WHEN  sum(TrnSubIssueL.PQty)IS NOT NULL THEN sum(TrnSubIssueL.PQty) Else 0 End from TrnSubIssueL, TrnIssue ,Mstitm where (TrnIssue.IsEditDel = 'C' Or TrnIssue.IsEditDel = 'P') And MstItm.Data = 'ITM' and  TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem AND TrnSubIssueL.CdItem = Rpt_FinishedGoodsItem_Stock.CDEQP And TrnIssue.IssueTyp='MACH' and TrnIssue.BranchNo='" & branchno.ToString & "')"
            End If
            cn1.Execute(sql)
            ' Clears any NULLs left in the two columns so the closing-stock arithmetic below does
            ' not turn NULL.
            sql = "update Rpt_FinishedGoodsItem_Stock set menuqty=0 where menuqty IS NULL"
            cn1.Execute(sql)
            sql = "update Rpt_FinishedGoodsItem_Stock set Saleqty=0 where Saleqty IS NULL"
            cn1.Execute(sql)
            ' DispatchQty is zeroed again immediately before it is accumulated.
            cn1.Execute("update Rpt_FinishedGoodsItem_Stock set DispatchQty=0")

            If chkDetail.Checked = True Then
                ' DispatchQty is the sum of positive quantities on completed physical dispatches
                ' for the branch. In detail mode DispatchNo must also match the row's machine
                ' number.
                sql = "UPDATE Rpt_FinishedGoodsItem_Stock SET DispatchQty = DispatchQty + (SELECT abc = CASE WHEN SUM(TrnPhysicalDispatchL.Qty) IS NOT NULL THEN SUM(TrnPhysicalDispatchL.Qty) ELSE 0 END FROM TrnPhysicalDispatch INNER JOIN TrnPhysicalDispatchL ON TrnPhysicalDispatch.EntNo = TrnPhysicalDispatchL.EntNo LEFT OUTER JOIN MstItm ON TrnPhysicalDispatchL.CdItem = MstItm.CdItem LEFT OUTER JOIN MstItm MstItm_1 ON TrnPhysicalDispatchL.CdItem = MstItm_1.CdItem WHERE TrnPhysicalDispatch.IsEditDel = 'C' AND TrnPhysicalDispatch.BranchNo = '" & branchno.ToString & "' AND TrnPhysicalDispatchL.Qty > 0 AND Rpt_FinishedGoodsItem_Stock.EQPNM = MstItm.ItemNmE AND Rpt_FinishedGoodsItem_Stock.MCNNO = TrnPhysicalDispatch.DispatchNo)"
            Else
                sql = "UPDATE Rpt_FinishedGoodsItem_Stock SET DispatchQty = DispatchQty + (SELECT abc = CASE WHEN SUM(TrnPhysicalDispatchL.Qty) IS NOT NULL THEN SUM(TrnPhysicalDispatchL.Qty) ELSE 0 END FROM TrnPhysicalDispatch INNER JOIN TrnPhysicalDispatchL ON TrnPhysicalDispatch.EntNo = TrnPhysicalDispatchL.EntNo LEFT OUTER JOIN MstItm ON TrnPhysicalDispatchL.CdItem = MstItm.CdItem LEFT OUTER JOIN MstItm MstItm_1 ON TrnPhysicalDispatchL.CdItem = MstItm_1.CdItem WHERE TrnPhysicalDispatch.IsEditDel = 'C' AND TrnPhysicalDispatch.BranchNo = '" & branchno.ToString & "' AND TrnPhysicalDispatchL.Qty > 0 AND Rpt_FinishedGoodsItem_Stock.EQPNM = MstItm.ItemNmE)"
            End If

            cn1.Execute(sql)

            sql = "update Rpt_FinishedGoodsItem_Stock set DispatchQty=0 where DispatchQty IS NULL"
            cn1.Execute(sql)

            ' OpnQty is always 0 in this mode, and issues are added rather than subtracted. For
            ' example, Mfg 10, Issue 3 and Dispatch 4 give 10 + 3 − 4 = 9.
            sql = "UPDATE Rpt_FinishedGoodsItem_Stock SET ClosingQty = (OpnQty + MenuQty+SaleQty - DispatchQty)"
            cn1.Execute(sql)

            ' An empty lookup lists every item. Otherwise rows are limited to that item name, with
            ' quotes doubled. Both queries drop rows whose absolute closing quantity is 0.01 or
            ' less, so 0.005 is hidden but 0.02 is shown.
            If gridtxtFGINm.TextBox1.Text = "" Then
                sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, Rpt_FinishedGoodsItem_Stock.OpnQty, Rpt_FinishedGoodsItem_Stock.OpnAmt,  Rpt_FinishedGoodsItem_Stock.MenuQty, Rpt_FinishedGoodsItem_Stock.MenuAmt, Rpt_FinishedGoodsItem_Stock.SaleQty,Rpt_FinishedGoodsItem_Stock.DispatchQty,  Rpt_FinishedGoodsItem_Stock.DispatchAmt, Rpt_FinishedGoodsItem_Stock.ClosingQty, Rpt_FinishedGoodsItem_Stock.ClosingAmt,Rpt_FinishedGoodsItem_Stock.MCNNO FROM Rpt_FinishedGoodsItem_Stock INNER JOIN MstItm ON Rpt_FinishedGoodsItem_Stock.CdEQP = MstItm.CdItem WHERE     (ABS(CONVERT(money, Rpt_FinishedGoodsItem_Stock.ClosingQty)) > 0.01)"

            Else
                sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, Rpt_FinishedGoodsItem_Stock.OpnQty, Rpt_FinishedGoodsItem_Stock.OpnAmt,  Rpt_FinishedGoodsItem_Stock.MenuQty, Rpt_FinishedGoodsItem_Stock.MenuAmt, Rpt_FinishedGoodsItem_Stock.SaleQty,  Rpt_FinishedGoodsItem_Stock.SaleAmt, Rpt_FinishedGoodsItem_Stock.ClosingQty, Rpt_FinishedGoodsItem_Stock.ClosingAmt,  Rpt_FinishedGoodsItem_Stock.DispatchQty, Rpt_FinishedGoodsItem_Stock.DispatchAmt,Rpt_FinishedGoodsItem_Stock.MCNNO FROM Rpt_FinishedGoodsItem_Stock INNER JOIN MstItm ON Rpt_FinishedGoodsItem_Stock.CdEQP = MstItm.CdItem where EqpNm='" & Replace(gridtxtFGINm.TextBox1.Text, "'", "''") & "' AND (ABS(CONVERT(money, Rpt_FinishedGoodsItem_Stock.ClosingQty)) > 0.01)"
            End If
            ' The ORDER BY is appended after whichever WHERE clause was chosen above.
            sql = sql & " Order By Mstitm.ItemNme"
            sTmp.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            ' With no qualifying rows the print stops before the R_Set1 layout is rewritten.
            If sTmp.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                sTmp.Close()
                Exit Sub
            End If

        Else
            ' Store-plus-manufacturing mode. The item master's OpQty/OpAmt, InwQty/InwAmt and
            ' IssQty/IssAmt columns are reset for all items and then used as accumulators.
            If chkfinishinwstorestock.Checked = True Then
                sql = "delete from Rpt_FinishedGoodsItem_Stock"
                cn1.Execute(sql)
                cn1.Execute(" Update MstItm set OpQty=0.00,OpAmt = 0.00,InwQty=0.00,InwAmt=0.00,IssQty=0.00,IssAmt=0.00 ")

                t5 = "Store + Manufacturing Finish Goods Stock Report"

                ' Opening balance from TrnMINL lines with a negative EntNo. Quantity counts
                ' Approvedqty plus IssRQty, while the amount line below values only Approvedqty at
                ' NewRate.
                sql = " UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty + (SELECT abc = CASE WHEN SUM(TrnMINL.Approvedqty) IS NOT NULL THEN SUM(TrnMINL.Approvedqty) + SUM(TrnMINL.IssRQty) ELSE 0 END  FROM TrnMINL WHERE TrnMinL.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND MstItm.ItCate = 'FINISH GOODS' AND TrnMINL.CdItem = MstItm.CdItem  And TrnMINL.Entno<0)"
                cn1.Execute(sql)
                sql = " UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt + (SELECT abc = CASE WHEN SUM(TrnMINL.Approvedqty * TrnMINL.NewRate) IS NOT NULL THEN SUM(TrnMINL.Approvedqty * TrnMINL.NewRate) ELSE 0 END  FROM TrnMINL WHERE TrnMinL.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND MstItm.ItCate = 'FINISH GOODS' AND TrnMINL.CdItem = MstItm.CdItem  And TrnMINL.Entno<0)"
                cn1.Execute(sql)

                ' Adds receipts for the branch dated before the from date to the opening figures.
                sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty + (SELECT abc = CASE WHEN SUM(TrnMINL.Approvedqty) IS NOT NULL THEN SUM(TrnMINL.Approvedqty) + SUM(TrnMINL.IssRQty) ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND MstItm.ItCate = 'FINISH GOODS' AND TrnMIN.MINDt < '" & rptfromdate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
                cn1.Execute(sql)

                sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt + (SELECT abc = CASE WHEN SUM(TrnMINL.Approvedqty * TrnMINL.NewRate) IS NOT NULL THEN SUM(TrnMINL.Approvedqty * TrnMINL.NewRate) ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND MstItm.ItCate = 'FINISH GOODS' AND TrnMIN.MINDt < '" & rptfromdate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
                cn1.Execute(sql)


                ' Subtracts issues before the from date. For example, opening entries 50, earlier
                ' receipts 20 and earlier issues 15 give an opening of 55.
                sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty - (select abc = CASE WHEN  sum(TrnSubIssueL.PQty)IS NOT NULL THEN sum(TrnSubIssueL.PQty) Else 0 End from TrnSubIssueL, TrnIssue where (TrnIssue.IsEditDel = 'C' Or TrnIssue.IsEditDel = 'P') And MstItm.Data = 'ITM' AND MstItm.ItCate = 'FINISH GOODS' and  TrnIssue.IssueDt < '" & rptfromdate & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
                cn1.Execute(sql)

                sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt - (select abc = CASE WHEN  sum(TrnSubIssueL.PQty * TrnSubIssueL.Prate)IS NOT NULL THEN sum(TrnSubIssueL.PQty * TrnSubIssueL.Prate) else 0 End from TrnSubIssueL, TrnIssue where (TrnIssue.IsEditDel = 'C' Or TrnIssue.IsEditDel = 'P') And MstItm.Data = 'ITM' AND MstItm.ItCate = 'FINISH GOODS' and  TrnIssue.IssueDt < '" & rptfromdate & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
                cn1.Execute(sql)

                ' Receipts dated from the from date through the to date, with both ends included.
                sql = "UPDATE MstItm SET MstItm.InwQty = MstItm.InwQty + (SELECT abc = CASE WHEN SUM(TrnMINL.Approvedqty) IS NOT NULL THEN SUM(TrnMINL.Approvedqty) + SUM(TrnMINL.IssRQty) ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND MstItm.ItCate = 'FINISH GOODS' AND TrnMIN.MINDt >= '" & rptfromdate & "' AND TrnMIN.MINDt <= '" & rptdate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
                cn1.Execute(sql)

                sql = "UPDATE MstItm SET MstItm.InwAmt = MstItm.InwAmt + (SELECT abc = CASE WHEN SUM(TrnMINL.Approvedqty * TrnMINL.NewRate) IS NOT NULL THEN SUM(TrnMINL.Approvedqty * TrnMINL.NewRate) ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND MstItm.ItCate = 'FINISH GOODS' AND TrnMIN.MINDt >= '" & rptfromdate & "' AND TrnMIN.MINDt <= '" & rptdate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
                cn1.Execute(sql)

                ' Issues in the same inclusive date range, in quantity and in PQty × Prate value.
                sql = "UPDATE MstItm SET MstItm.IssQty = MstItm.IssQty + (select abc = CASE WHEN  sum(TrnSubIssueL.PQty)IS NOT NULL THEN sum(TrnSubIssueL.PQty) else 0 End from TrnSubIssueL, TrnIssue where (TrnIssue.IsEditDel = 'C' Or TrnIssue.IsEditDel = 'P') And MstItm.Data = 'ITM' AND MstItm.ItCate = 'FINISH GOODS' and  TrnIssue.IssueDt >= '" & rptfromdate & "' AND TrnIssue.IssueDt <= '" & rptdate & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
                cn1.Execute(sql)

                sql = "UPDATE MstItm SET MstItm.IssAmt = MstItm.IssAmt + (select abc = CASE WHEN  sum(TrnSubIssueL.PQty * TrnSubIssueL.PRate)IS NOT NULL THEN sum(TrnSubIssueL.PQty * TrnSubIssueL.Prate) else 0 End from TrnSubIssueL, TrnIssue where (TrnIssue.IsEditDel = 'C' Or TrnIssue.IsEditDel = 'P') And MstItm.Data = 'ITM' AND MstItm.ItCate = 'FINISH GOODS' and  TrnIssue.IssueDt >= '" & rptfromdate & "' AND TrnIssue.IssueDt <= '" & rptdate & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
                cn1.Execute(sql)

                ' Copies the accumulators into the scratch table with Data set to 'Store'.
                ' ClosingQty is OpQty + InwQty − IssQty. Only items whose group and unit both
                ' resolve through MstGen are included.
                sql = " Insert into Rpt_FinishedGoodsItem_Stock(CdEQP,EQPNm,OpnQty,OpnAmt,MenuQty,MenuAmt,SaleQty,SaleAmt,ClosingQty,ClosingAmt,Data)SELECT MstItm.CdItem AS ItemCode, MstItm.ItemNmE AS ItemName, MstItm.OpQty, MstItm.OpAmt, MstItm.InwQty, MstItm.InwAmt, MstItm.IssQty, MstItm.IssAmt, MstItm.OpQty + MstItm.InwQty - MstItm.IssQty AS CloQty, MstItm.OpAmt + MstItm.InwAmt - MstItm.IssAmt AS CloAmt,'Store' as data  FROM MstItm INNER JOIN MstGen ON MstItm.ItGrCd = MstGen.MstID INNER JOIN MstGen MstGen_1 ON MstItm.PurchaseUnit = MstGen_1.MstID WHERE 1 = 1 AND MstItm.Data = 'ITM' AND MstItm.ItCate = 'FINISH GOODS' AND MstGen.MstName = 'ITEM GROUP' AND MstGen_1.MstName = 'UNIT' "
                cn1.Execute(sql)
                ' The store inward just copied into MenuQty is replaced with 0 and then with the
                ' finished-goods inward from manufacturing, with no date filter.
                cn1.Execute("update Rpt_FinishedGoodsItem_Stock set MenuQty=0")
                sql = "UPDATE Rpt_FinishedGoodsItem_Stock SET MenuQty = MenuQty + (SELECT abc = CASE WHEN SUM(TrnFGIInwardL.InwQty) IS NOT NULL THEN SUM(TrnFGIInwardL.InwQty) ELSE 0 END FROM TrnFGIInwardL INNER JOIN MstItm ON TrnFGIInwardL.CdItem = MstItm.CdItem INNER JOIN TrnFGIInward ON TrnFGIInwardL.EntNo = TrnFGIInward.Entno WHERE (TrnFGIInward.IsEditDel = 'C') AND TrnFGIInwardL.InwQty > 0 AND Rpt_FinishedGoodsItem_Stock.EQPNM = MstItm.ItemNmE)"
                cn1.Execute(sql)

                sql = "update Rpt_FinishedGoodsItem_Stock set menuqty=0 where menuqty IS NULL"
                cn1.Execute(sql)
                cn1.Execute("update Rpt_FinishedGoodsItem_Stock set DispatchQty=0")

                ' Same dispatch total as in summary godown mode, accumulated onto the zero set
                ' just above.
                sql = "UPDATE Rpt_FinishedGoodsItem_Stock SET DispatchQty = DispatchQty + (SELECT abc = CASE WHEN SUM(TrnPhysicalDispatchL.Qty) IS NOT NULL THEN SUM(TrnPhysicalDispatchL.Qty) ELSE 0 END FROM TrnPhysicalDispatch INNER JOIN TrnPhysicalDispatchL ON TrnPhysicalDispatch.EntNo = TrnPhysicalDispatchL.EntNo LEFT OUTER JOIN MstItm ON TrnPhysicalDispatchL.CdItem = MstItm.CdItem LEFT OUTER JOIN MstItm MstItm_1 ON TrnPhysicalDispatchL.CdItem = MstItm_1.CdItem WHERE TrnPhysicalDispatch.IsEditDel = 'C' AND TrnPhysicalDispatch.BranchNo = '" & branchno.ToString & "' AND TrnPhysicalDispatchL.Qty > 0 AND Rpt_FinishedGoodsItem_Stock.EQPNM = MstItm.ItemNmE)"
                cn1.Execute(sql)

                sql = "update Rpt_FinishedGoodsItem_Stock set DispatchQty=0 where DispatchQty IS NULL"
                cn1.Execute(sql)

                ' Final stock is closeQty = MenuQty + ClosingQty − DispatchQty. For example, a
                ' store closing of 55, manufacturing of 10 and dispatch of 5 give 60. Rows where
                ' this is exactly 0 are left out.
                sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, Rpt_FinishedGoodsItem_Stock.OpnQty, Rpt_FinishedGoodsItem_Stock.OpnAmt,  Rpt_FinishedGoodsItem_Stock.MenuQty, Rpt_FinishedGoodsItem_Stock.MenuAmt, Rpt_FinishedGoodsItem_Stock.SaleQty,  Rpt_FinishedGoodsItem_Stock.SaleAmt, Rpt_FinishedGoodsItem_Stock.ClosingQty, Rpt_FinishedGoodsItem_Stock.ClosingAmt, Rpt_FinishedGoodsItem_Stock.Data , Rpt_FinishedGoodsItem_Stock.MenuQty + Rpt_FinishedGoodsItem_Stock.ClosingQty - Rpt_FinishedGoodsItem_Stock.DispatchQty AS closeQty, Rpt_FinishedGoodsItem_Stock.DispatchQty AS DispatchQty FROM Rpt_FinishedGoodsItem_Stock INNER JOIN MstItm ON Rpt_FinishedGoodsItem_Stock.CdEQP = MstItm.CdItem Where Rpt_FinishedGoodsItem_Stock.MenuQty + Rpt_FinishedGoodsItem_Stock.ClosingQty - Rpt_FinishedGoodsItem_Stock.DispatchQty <> 0"
                sql = sql & " Order By Mstitm.ItemNme"
                sTmp.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

                If sTmp.EOF Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    sTmp.Close()
                    Exit Sub
                End If

            End If

        End If

        ' Removes the previous FGISR layout so that only the columns added below are read back.
        cn1.Execute("Delete From R_Set1 where reportname='FGISR'")


        If chkFinishedGoodsItem.Checked = True Then
            If chkDetail.Checked = True Then
                ' Each call adds one layout row. The first argument names a column of the data
                ' recordset and the second is its printed heading. Detail mode lists columns by
                ' machine number instead of item number, name and unit.
                Inst_RSet1("MCNNO", "Machine No", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "FGISR", "N", "")
                Inst_RSet1("MenuQty", "Mfg.Qty", 12, 4, "N", "R", 1, "0.00", "ItemNme", "", "", "", "", "", "", "FGISR", "N", "")
                Inst_RSet1("SaleQty", "Issue Qty", 12, 4, "N", "R", 1, "0.00", "ItemNme", "", "", "", "", "", "", "FGISR", "N", "")
                Inst_RSet1("DispatchQty", "Disp.Qty", 12, 6, "N", "R", 1, "0.00", "ItemNme", "", "", "", "", "", "", "FGISR", "N", "")
                Inst_RSet1("ClosingQty", "Stock", 10, 6, "N", "R", 1, "0.00", "ItemNme", "", "", "", "", "", "", "FGISR", "N", "")
            Else
                Inst_RSet1("ItemNo", "Item No", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "FGISR", "N", "")
                ' The width comes from ItmSZ and falls back to 25 when the box is empty.
                ' ItmSZ_KeyPress filters what can be typed into that box.
                Inst_RSet1("ItemNmE", "Item Name", If(ItmSZ.Text = "", 25, Convert.ToInt64(ItmSZ.Text)), 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "FGISR", "N", "")
                Inst_RSet1("Unit", "Unit", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "FGISR", "N", "")
                Inst_RSet1("MenuQty", "Mfg.Qty", 12, 4, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "FGISR", "N", "")
                Inst_RSet1("SaleQty", "Issue Qty", 12, 4, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "FGISR", "N", "")
                Inst_RSet1("DispatchQty", "Disp.Qty", 12, 6, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "FGISR", "N", "")
                Inst_RSet1("ClosingQty", "Stock", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "FGISR", "N", "")
            End If

        ElseIf chkfinishinwstorestock.Checked = True Then
            Inst_RSet1("ItemNo", "Item No", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "FGISR", "N", "")
            Inst_RSet1("ItemNmE", "Item Name", If(ItmSZ.Text = "", 25, Convert.ToInt64(ItmSZ.Text)), 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "FGISR", "N", "")
            Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "FGISR", "N", "")
            ' In store mode the MenuQty column holds manufacturing inward, ClosingQty holds store
            ' stock and closeQty holds the combined stock.
            Inst_RSet1("MenuQty", "Mfg/Iss.Qty", 9, 4, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "FGISR", "N", "")
            Inst_RSet1("ClosingQty", "Store", 8, 6, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "FGISR", "N", "")
            Inst_RSet1("DispatchQty", "Disp.Qty", 9, 6, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "FGISR", "N", "")
            Inst_RSet1("closeQty", "Stock", 8, 6, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "FGISR", "N", "")
        End If

        ' Layout rows are read back in AutoNo order, which is the order they were inserted, and
        ' that order sets the column order.
        sql = "select * from R_Set1 where reportName='FGISR' order By AutoNo"
        sTmp1.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If sTmp1.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            sTmp1.Close()
            sTmp.Close()
            Exit Sub
        End If

        ks002Lib.Set_Repot_Format(sTmp1)
        iERepoFileName = "C:\temp1\2.html"

        ' Refreshed so the printed time reflects the moment of export.
        ServerDate()

        ' WIN writes HTML and opens FrmBrowser. DOS writes a text file and starts an external
        ' print program on it. EXCEL exports directly. Any other text exports nothing, but both
        ' recordsets are still closed.
        If ComboBox1.Text = "WIN" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.HTML_Export(sTmp, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
            FrmBrowser.PL = "L"
            FrmBrowser.Show()
        ElseIf ComboBox1.Text = "DOS" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Text_Rpt(sTmp, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
        ElseIf ComboBox1.Text = "EXCEL" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Excel_Export(sTmp, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
        End If

        sTmp.Close()
        sTmp1.Close()
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns the item code for a name as text, or "0" when no item matches. A Nothing argument is
    ''' sent as an empty string.
    ''' </summary>
    Private Function GetFGICode(ByVal FGINm As String)
        Dim LFGICode As Integer = 0
        sql = "Select CdItem From MstItm Where ItemNmE=@ItemNmE "
        ' Closing before opening puts cn in a known open state on each call, whatever state an
        ' earlier call left it in.
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNmE", If(FGINm, ""))
        dr = cmd.ExecuteReader()
        If dr.Read = True Then : LFGICode = dr.GetInt64(0) : End If

        Return LFGICode.ToString
    End Function

    ''' <summary>
    ''' Enter in the lookup moves focus to the print button.
    ''' </summary>
    Private Sub gridtxtFGINm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtFGINm.KeyPress
        If Asc(e.KeyChar) = 13 Then btnprint1.Focus()
    End Sub

    ''' <summary>
    ''' Persists the chosen output type, storing an empty choice as WIN to match the default applied
    ''' in Load.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged

        If ComboBox1.Text = "" Then
            INIWrite(sPath, "FGSR_RPT_Type", "FGSR RPT Type", "WIN")
        Else
            INIWrite(sPath, "FGSR_RPT_Type", "FGSR RPT Type", ComboBox1.Text)
        End If

    End Sub

    ''' <summary>
    ''' Every key passes through onlynumber, and the character code it returns replaces the typed
    ''' key.
    ''' </summary>
    Private Sub ItmSZ_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ItmSZ.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), ItmSZ))
    End Sub

    ''' <summary>
    ''' Persists the width, storing an empty box as 25 to match the Load default.
    ''' </summary>
    Private Sub ItmSZ_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ItmSZ.TextChanged
        If ItmSZ.Text = "" Then
            INIWrite(sPath, "FGSR_Itm_SZ", "FGSR Itm SZ", "25")
        Else
            INIWrite(sPath, "FGSR_Itm_SZ", "FGSR Itm SZ", ItmSZ.Text)
        End If
    End Sub

    ''' <summary>
    ''' The form and its panels are repainted through shared helpers on each Paint event.
    ''' </summary>
    Private Sub Frm_FinishedGoodsStockReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)

    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    ''' <summary>
    ''' Only checking clears the other option. Unchecking leaves both unchecked, and then neither
    ''' report branch runs.
    ''' </summary>
    Private Sub chkfinishinwstorestock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkfinishinwstorestock.CheckedChanged
        If chkfinishinwstorestock.Checked = True Then
            chkFinishedGoodsItem.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Enter in the lookup's text box also moves focus to the print button.
    ''' </summary>
    Private Sub gridtxtFGINm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtFGINm.TKeyPress
        If e.KeyChar = Chr(13) Then
            btnprint1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter on the detail checkbox moves focus to the print button.
    ''' </summary>
    Private Sub chkDetail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkDetail.KeyPress
        If e.KeyChar = Chr(13) Then
            btnprint1.Focus()
        End If
    End Sub
End Class
End Namespace
