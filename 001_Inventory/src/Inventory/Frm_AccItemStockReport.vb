' Builds item stock reports from SQL tables and passes them to an export library as HTML, text or
' Excel output. Load sets up three lookup boxes, picks the date range, restores the output type
' from an INI file and enables printing according to the user's rights. The print button first
' copies the item master into a per-user table in tempdb. It then runs one of three builders
' chosen by radio buttons: a period statement that totals opening, inward and issue figures into
' that copy and back into MstItm, a grouped MIN summary, or a single-item movement ledger with
' running balances. Each builder rebuilds the R_Set1 column layout keyed 'SWIR', reads it back for
' Set_Repot_Format and exports its data recordset, with t1 to t5 passed along as text arguments.
Imports System.Data.SqlClient
Namespace Inventory
Public Class Frm_AccItemStockReport
    ''' <summary>
    ''' Form-level strings shared by the three report builders and passed to every export call. Each
    ''' builder sets the ones it needs just before exporting. t4 is assigned only in Itm_Sto_Det and
    ''' is never cleared, so later reports pass on whatever it last held.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    ''' <summary>
    ''' Used only by Itm_Sto_Det, which reads the rows of Rpt_TStock in date order through SqlClient
    ''' while cn1 rewrites them.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim hfqry As String
    ''' <summary>
    ''' INI file holding the chosen output type under section SWI_RPT_Type. Load reads it and
    ''' ComboBox1_TextChanged writes it, so the choice carries over to the next time the form is
    ''' opened.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    ''' <summary>
    ''' Filled by Get_Right during Load and read again in btnprint1_Click, so the print check uses
    ''' the rights loaded when the form opened.
    ''' </summary>
    Dim URights As URR

    ''' <summary>
    ''' Sets up the lookup controls, date pickers, output type and rights display. The lookup
    ''' queries are assembled here once, so any later change to their filter text depends on how the
    ''' lookup control uses DbQuery.
    ''' </summary>
    Private Sub Frm_AccItemStockReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ServerDate()
        ' The prefix filter is built from whatever the group box holds when Load runs, with single
        ' quotes doubled so an apostrophe in the text stays inside the SQL literal. TOP 100 caps
        ' the list at the first hundred names in sorted order.
        GridtxtitemGroup.DbQuery = "select TOP 100 Name,MstID from MstGen where MstName ='ITEM GROUP' and Name like '" & Replace(GridtxtitemGroup.TextBox1.Text, "'", "''") & "%' order by Name"
        GridtxtitemGroup.fieldnm = "Name"
        GridtxtitemGroup.TabNm = "MstGen"

        ' Unlike the group and category lookups, the item lookup has no prefix filter and no TOP
        ' limit, so it lists every 'ITM' row sorted by name.
        gridtxtitemnm.DbQuery = "Select ItemNmE FROM MstItm where Data = 'ITM'  order by ItemNmE"
        gridtxtitemnm.fieldnm = "ItemNmE"
        gridtxtitemnm.TabNm = "MstItm"

        GridtxtitemCate.DbQuery = "select Name,MstID from MstGen Where MstName='ITEM CATEGORY' and Name like '" & Replace(GridtxtitemCate.TextBox1.Text, "'", "''") & "%' order by Name"
        GridtxtitemCate.fieldnm = "Name"
        GridtxtitemCate.TabNm = "MstGen"

        ' When the server date falls inside the fromdate to todate range, the end picker defaults
        ' to today so the report runs up to now. Otherwise the whole range is used. For example,
        ' with a range from 1 April to 31 March and a server date in June, the dates shown are 1
        ' April to that June date.
        If ServerDateTime >= fromdate And ServerDateTime <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If
        ' A missing or empty INI value falls back to "WIN", and any other stored text, such as
        ' "DOS" or "EXCEL", is restored unchanged.
        sValue = INIRead(sPath, "SWI_RPT_Type", "SWI RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If
        sValue = INIRead(sPath, "SWI_Itm_SZ", "SWI Itm SZ", "")

        'URights
        Call Get_Right(UserCode, MDIParent1.StockWiseItemReportToolStripMenuItem.Tag, branch, 1, URights)
        Dim SRights As String = ""
        If URights.Add = 1 Then SRights = SRights & "A"
        If URights.Edit = 1 Then SRights = SRights & "E"
        If URights.Del = 1 Then SRights = SRights & "D"
        If URights.Fshow = 1 Then SRights = SRights & "F"
        If URights.VEIW = 1 Then SRights = SRights & "V"
        If URights.Printing = 1 Then SRights = SRights & "P"
        LblRight.Text = SRights
        ' Printing is enabled only when the Printing flag is not 0. btnprint1_Click repeats this
        ' check before doing anything.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        ' Puts focus on the item-wise check box first, so the keyboard path starts at the item
        ' filter.
        chkitemwise.Select()
    End Sub

    ''' <summary>
    ''' frmset must run after InitializeComponent because it is given the form once all its designer
    ''' controls exist.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Call frmset(Me)

    End Sub

    ''' <summary>
    ''' The form and each panel are repainted on every Paint event, so the styling from FormRePaint
    ''' and GropboxRePaint is redrawn whenever Windows invalidates them.
    ''' </summary>
    Private Sub Frm_StockWiseItemReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Call FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Call GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        Call GropboxRePaint(Panel2)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        Call GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        Call GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        Call GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        Call GropboxRePaint(Panel6)
    End Sub

    ''' <summary>
    ''' Turning the filter on enables the lookup and focuses it. Turning it off also empties the
    ''' text, which matters because the report queries add the item, group and category conditions
    ''' only when that text is not empty.
    ''' </summary>
    Private Sub chkitemwise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitemwise.CheckedChanged
        If chkitemwise.Checked = True Then
            gridtxtitemnm.Enabled = True
            gridtxtitemnm.TextBox1.Focus()
        Else
            gridtxtitemnm.Enabled = False
            gridtxtitemnm.TextBox1.Text = ""
            gridtxtitemnm.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the item filter. Unchecking clears the group text so no group condition
    ''' reaches the report SQL, and gridvis is called on the lookup.
    ''' </summary>
    Private Sub chkitemgroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitemgroup.CheckedChanged
        If chkitemgroup.Checked = True Then
            GridtxtitemGroup.Enabled = True
            GridtxtitemGroup.TextBox1.Focus()
        Else
            GridtxtitemGroup.Enabled = False
            GridtxtitemGroup.TextBox1.Text = ""
            GridtxtitemGroup.gridvis()
        End If

    End Sub

    ''' <summary>
    ''' Same pattern for category. An empty text removes the MstItm.ItCate condition from the report
    ''' queries.
    ''' </summary>
    Private Sub chkitemcate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitemcate.CheckedChanged
        If chkitemcate.Checked = True Then
            GridtxtitemCate.Enabled = True
            GridtxtitemCate.TextBox1.Focus()
        Else
            GridtxtitemCate.Enabled = False
            GridtxtitemCate.TextBox1.Text = ""
            GridtxtitemCate.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' Checks the printing right again before running anything. CatchItem runs before every report
    ''' type, because itm_Sto_Stmt expects the per-user tempdb copy of mstitm to exist. The
    ''' statement and daily options share itm_Sto_Stmt, the detail option needs an item name, and
    ''' any other choice falls through to Inw_Itm_Sum.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        Else
            Call CatchItem()
            If rbstatement.Checked = True Or RbDailyTrj.Checked = True Then
                Call itm_Sto_Stmt()
            ElseIf rbdetail.Checked = True Then
                ' The detail ledger is for one item only, so an empty name stops here with a
                ' message and returns focus to the item box.
                If gridtxtitemnm.TextBox1.Text = "" Then
                    MsgBox("Please Enter The Item Name !", MsgBoxStyle.OkOnly, MsgTitle)
                    gridtxtitemnm.TextBox1.Focus()
                    Exit Sub
                Else
                    ' The picker Text strings are passed to Date parameters, so Visual Basic
                    ' converts them to dates when the call is made.
                    Call Itm_Sto_Det(gridtxtitemnm.TextBox1.Text, dtpickerfrom.Text, dtpickerto.Text)
                End If
            Else
                Call Inw_Itm_Sum()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Recreates tempdb.dbo.AccItemStock_&lt;UserCode&gt; as a full copy of mstitm. Because the
    ''' table name includes UserCode, users running the report at the same time each work on their
    ''' own copy.
    ''' </summary>
    Private Sub CatchItem()
        Dim sqlStr As String = ""
        Dim myobj As Object
        myobj = "AccItemStock_" & UserCode.ToString

        ' SELECT INTO fails if the target table already exists, so the previous copy is dropped
        ' first.
        Call DropTempdb(myobj)

        sqlStr = "select * into tempdb.dbo." & myobj & " from mstitm "
        Call commexe(sqlStr, "")

    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the period stock statement. It resets the movement columns, then runs a chain of
    ''' correlated UPDATE statements against the per-user copy, rounds the results and copies them
    ''' back into MstItm. It then selects from MstItm with the user's filters, writes the column
    ''' layout and exports. The UPDATE order matters because some statements add to values set by
    ''' earlier ones.
    ''' </summary>
    Private Sub itm_Sto_Stmt()
        Dim rsCompany As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        Dim Myobject As String
        Myobject = ""
        Dim Ap_Dt, Op_Dt, TempDB_MyTable As Object
        Ap_Dt = "" : Op_Dt = "" : TempDB_MyTable = ""
        TempDB_MyTable = "AccItemStock_" & UserCode.ToString
        ' The statement option uses the from and to pickers. The daily option sets both dates to
        ' the to-date, so the "before" conditions cover everything earlier than that day and the
        ' between ranges cover that single day. For example, a to-date of 5 March gives opening
        ' figures before 5 March and movement on 5 March only.
        If rbstatement.Checked = True Then
            Op_Dt = Microsoft.VisualBasic.Compatibility.VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
            Ap_Dt = Microsoft.VisualBasic.Compatibility.VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
            t2 = "DATE : " & Op_Dt & " TO " & Ap_Dt & "" + ""
        ElseIf RbDailyTrj.Checked = True Then
            Ap_Dt = Microsoft.VisualBasic.Compatibility.VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
            Op_Dt = Microsoft.VisualBasic.Compatibility.VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
            t2 = "DATE : " & Ap_Dt & ""
        End If
        ' Only the first company row's CmpNme is used. With no company row the report stops before
        ' any table is changed.
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        rsCompany.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rsCompany.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rsCompany.Close()
            Exit Sub
        End If
        t1 = rsCompany.Fields("CmpNme").Value
        rsCompany.Close()

        ' Replaces NULL IssReturn values with 0 across TrnSubIssueL before the totals run.
        cn1.Execute("Update TrnSubIssueL set IssReturn=0 where issreturn is null")
        ' The per-user copy and MstItm are both zeroed, because the following UPDATEs add to the
        ' current values instead of overwriting them.
        cn1.Execute(" Update tempdb.dbo." & TempDB_MyTable & " set OpQty=0.00,OpAmt = 0.00,InwQty=0.00,InwAmt=0.00,IssQty=0.00,IssAmt=0.00 ")
        cn1.Execute(" Update mstitm set OpQty=0.00,OpAmt = 0.00,InwQty=0.00,InwAmt=0.00,IssQty=0.00,IssAmt=0.00 ")

        t5 = "Stock Wise Item Report ( Purchase Unit Wise )"
        ' Each UPDATE is a correlated subquery evaluated per row of the copy, matched on cditem.
        ' ISNULL(SUM(...),0) turns "no matching lines" into 0, so the addition never produces
        ' NULL. The branch test works on the entry number: for an integer EntNo of -3000123, EntNo
        ' / 1000000 truncates to -3 and * -1 gives 3.
        Myobject = "UPDATE tempdb.dbo." & TempDB_MyTable & " " & _
                   "SET tempdb.dbo." & TempDB_MyTable & ".OpQty = tempdb.dbo." & TempDB_MyTable & _
                   ".OpQty + (SELECT ISNULL(SUM(TrnPurL.ItQty), 0) AS itqty " & _
                   "FROM TrnPurL INNER JOIN TrnPur ON TrnPurL.Entno = TrnPur.EntNo " & _
                   "WHERE (TrnPurL.Entno / 1000000 * - 1 = " & branch & _
                   ") and (TrnPur.IsEditDel = 'C') and trnpurl.cditem=tempdb.dbo." & TempDB_MyTable & ".cditem and " & _
                   "tempdb.dbo." & TempDB_MyTable & ".Data = 'ITM') "
        cn1.Execute(Myobject)

        Myobject = "UPDATE tempdb.dbo." & TempDB_MyTable & " " & _
        "SET tempdb.dbo." & TempDB_MyTable & ".OpAmt = tempdb.dbo." & TempDB_MyTable & _
        ".OpAmt + (SELECT ISNULL(SUM(TrnPurL.ItQty * TrnPurl.Rate), 0) AS itamt " & _
        "FROM TrnPurL INNER JOIN TrnPur ON TrnPurL.Entno = TrnPur.EntNo " & _
        "WHERE (TrnPurL.Entno / 1000000 * - 1 = " & branch & _
        ") and (TrnPur.IsEditDel = 'C') and trnpurl.cditem=tempdb.dbo." & TempDB_MyTable & ".cditem and " & _
        "tempdb.dbo." & TempDB_MyTable & ".Data = 'ITM') "
        cn1.Execute(Myobject)

        ' Purchases dated before the opening date are added to the opening quantity. The date is
        ' placed into the SQL as a dd/mmm/yyyy literal.
        Myobject = "UPDATE tempdb.dbo." & TempDB_MyTable & " " & _
                   "SET tempdb.dbo." & TempDB_MyTable & ".OpQty = tempdb.dbo." & TempDB_MyTable & _
                   ".OpQty + (SELECT ISNULL(SUM(TrnPurL.ItQty), 0) AS itqty " & _
                   "FROM TrnPurL INNER JOIN TrnPur ON TrnPurL.Entno = TrnPur.EntNo " & _
                   "WHERE (TrnPur.IsEditDel = 'C') and trnpurl.cditem = tempdb.dbo." & TempDB_MyTable & ".cditem " & _
                   "and tempdb.dbo." & TempDB_MyTable & ".Data = 'ITM' and  InvDt < '" & Op_Dt & "')"
        cn1.Execute(Myobject)

        Myobject = "UPDATE tempdb.dbo." & TempDB_MyTable & " " & _
        "SET tempdb.dbo." & TempDB_MyTable & ".OpAmt = tempdb.dbo." & TempDB_MyTable & _
        ".OpAmt + (SELECT ISNULL(SUM(TrnPurL.ItQty * TrnPurl.Rate), 0) AS itamt " & _
        "FROM TrnPurL INNER JOIN TrnPur ON TrnPurL.Entno = TrnPur.EntNo " & _
        "WHERE (TrnPur.IsEditDel = 'C') and trnpurl.cditem = tempdb.dbo." & TempDB_MyTable & ".cditem " & _
        "and tempdb.dbo." & TempDB_MyTable & ".Data = 'ITM' and  InvDt < '" & Op_Dt & "')"
        cn1.Execute(Myobject)

        ' Manufacturing quantities on jobs that started before the opening date are subtracted
        ' from the opening quantity. The rows are joined through TrnEQP so that only entries with
        ' IsEditDel 'C' count.
        Myobject = "UPDATE tempdb.dbo." & TempDB_MyTable & " " & _
                "SET tempdb.dbo." & TempDB_MyTable & ".OpQty = " & _
                "tempdb.dbo." & TempDB_MyTable & ".OpQty - (SELECT ISNULL(SUM(TrnEQPMfg.Qty), 0) AS MfgQty " & _
                "FROM TrnEQPMfg INNER JOIN TrnEQP ON TrnEQPMfg.EntNo = TrnEQP.EntNo " & _
                "WHERE (TrnEQP.IsEditDel = 'C') AND (TrnEQP.StartDt < '" & Op_Dt & "') " & _
                "And tempdb.dbo." & TempDB_MyTable & ".Data = 'ITM' " & _
                "AND TrnEQPMfg.CdItem = tempdb.dbo." & TempDB_MyTable & ".CdItem) "
        cn1.Execute(Myobject)

        ' The value of sales invoiced before the opening date, quantity times rate, is subtracted
        ' from the opening amount.
        Myobject = "UPDATE tempdb.dbo." & TempDB_MyTable & " " & _
        "SET tempdb.dbo." & TempDB_MyTable & ".OpAmt = " & _
        "tempdb.dbo." & TempDB_MyTable & ".OpAmt - (SELECT ISNULL(SUM(TrnSaleL.ItQty * TrnSaleL.Rate), 0) AS ItAmt " & _
        "FROM TrnSaleL INNER JOIN TrnSale ON TrnSaleL.Entno = TrnSale.EntNo where TrnSale.IsEditDel = 'C' " & _
        "And tempdb.dbo." & TempDB_MyTable & ".Data = 'ITM' and TrnSale.InvDT < '" & Op_Dt & "' " & _
        "AND TrnSaleL.CdItem = tempdb.dbo." & TempDB_MyTable & ".CdItem)"
        cn1.Execute(Myobject)

        Myobject = "UPDATE tempdb.dbo." & TempDB_MyTable & " " & _
                   "SET tempdb.dbo." & TempDB_MyTable & ".InwQty = tempdb.dbo." & TempDB_MyTable & _
                   ".OpQty + (SELECT ISNULL(SUM(TrnPurL.ItQty), 0) AS itqty " & _
                   "FROM TrnPurL INNER JOIN TrnPur ON TrnPurL.Entno = TrnPur.EntNo " & _
                   "WHERE (TrnPur.IsEditDel = 'C') and trnpurl.cditem = tempdb.dbo." & TempDB_MyTable & ".cditem " & _
                   "and tempdb.dbo." & TempDB_MyTable & ".Data = 'ITM' and  TrnPur.InvDt between '" & Op_Dt & "' and '" & Ap_Dt & "')"
        cn1.Execute(Myobject)

        ' BETWEEN includes both ends, so purchases dated exactly on the from-date or the to-date
        ' count as inward.
        Myobject = "UPDATE tempdb.dbo." & TempDB_MyTable & " " & _
        "SET tempdb.dbo." & TempDB_MyTable & ".InwAmt = tempdb.dbo." & TempDB_MyTable & _
        ".InwAmt + (SELECT ISNULL(SUM(TrnPurL.ItQty * TrnPurl.Rate), 0) AS itamt " & _
        "FROM TrnPurL INNER JOIN TrnPur ON TrnPurL.Entno = TrnPur.EntNo " & _
        "WHERE (TrnPur.IsEditDel = 'C') and trnpurl.cditem = tempdb.dbo." & TempDB_MyTable & ".cditem " & _
        "and tempdb.dbo." & TempDB_MyTable & ".Data = 'ITM' and Trnpur.InvDt between '" & Op_Dt & "' and '" & Ap_Dt & "')"
        cn1.Execute(Myobject)

        ' IssQty is assigned instead of added: it becomes the manufacturing quantity for jobs
        ' started within the period.
        Myobject = "UPDATE tempdb.dbo." & TempDB_MyTable & " " & _
          "SET tempdb.dbo." & TempDB_MyTable & ".IssQty = " & _
          "(SELECT ISNULL(SUM(TrnEQPMfg.Qty), 0) AS MfgQty " & _
          "FROM TrnEQPMfg INNER JOIN TrnEQP ON TrnEQPMfg.EntNo = TrnEQP.EntNo " & _
          "WHERE (TrnEQP.IsEditDel = 'C') AND (TrnEQP.StartDt between '" & Op_Dt & "' and '" & Ap_Dt & "') " & _
          "And tempdb.dbo." & TempDB_MyTable & ".Data = 'ITM' " & _
          "AND TrnEQPMfg.CdItem = tempdb.dbo." & TempDB_MyTable & ".CdItem) "
        cn1.Execute(Myobject)

        Myobject = "UPDATE tempdb.dbo." & TempDB_MyTable & " " & _
        "SET tempdb.dbo." & TempDB_MyTable & ".IssAmt = " & _
        "tempdb.dbo." & TempDB_MyTable & ".IssAmt - (SELECT ISNULL(SUM(TrnSaleL.ItQty * TrnSaleL.Rate), 0) AS ItAmt " & _
        "FROM TrnSaleL INNER JOIN TrnSale ON TrnSaleL.Entno = TrnSale.EntNo where TrnSale.IsEditDel = 'C' " & _
        "And tempdb.dbo." & TempDB_MyTable & ".Data = 'ITM' and TrnSale.InvDT between '" & Op_Dt & "' and '" & Ap_Dt & "' " & _
        "AND TrnSaleL.CdItem = tempdb.dbo." & TempDB_MyTable & ".CdItem)"
        cn1.Execute(Myobject)

        '*** opamt  = 0 Condition
        sql = "Update tempdb.dbo." & TempDB_MyTable & " Set OpAmt = 0 Where OpQty=0"
        cn1.Execute(sql)
        sql = "Update tempdb.dbo." & TempDB_MyTable & " Set InwAmt = 0 Where InwQty=0"
        cn1.Execute(sql)
        sql = "Update tempdb.dbo." & TempDB_MyTable & " Set IssAmt = 0 Where IssQty=0"
        cn1.Execute(sql)

        ' Rounds the three quantities to two decimals in place before they are copied to MstItm.
        sql = "Update tempdb.dbo." & TempDB_MyTable & " Set OpQty = convert(decimal(14,2),OpQty),IssQty=Convert(Decimal(14,2),IssQty),InwQty=Convert(Decimal(14,2),InwQty) "
        cn1.Execute(sql)
        ' The report SELECT below reads from MstItm, not from the copy, so this copy-back must run
        ' after all the totals are done. Each MstItm column is filled from the copy's row with the
        ' same cditem.
        sql = "update mstitm set opqty=(select opqty from tempdb.dbo." & TempDB_MyTable & " where cditem=mstitm.cditem), " & _
               "opamt=(select opamt from tempdb.dbo." & TempDB_MyTable & " where cditem=mstitm.cditem), " & _
               "inwqty=(select inwqty from tempdb.dbo." & TempDB_MyTable & " where cditem=mstitm.cditem), " & _
                "inwamt=(select inwamt from tempdb.dbo." & TempDB_MyTable & " where cditem=mstitm.cditem), " & _
                "issqty=(select issqty from tempdb.dbo." & TempDB_MyTable & " where cditem=mstitm.cditem), " & _
                "issamt=(select issamt from tempdb.dbo." & TempDB_MyTable & " where cditem=mstitm.cditem)"
        cn1.Execute(sql)


        ' Str collects extra leading SELECT columns for group and category, each ending in a comma
        ' so it fits right before MstItm.CdItem.
        Dim Str As String = ""
        t5 = ""
        ' Builds the heading text. With group only it reads "Group Wise Equipment Item Stock
        ' Report", with both "Group and Category Wise Equipment Item Stock Report", and with
        ' neither the plain title. The rbAll branch further down replaces it.
        t5 = IIf(chkitemgroup.Checked = True, "Group", "")
        t5 = IIf(chkitemcate.Checked = True, IIf(t5 <> "", t5 & " and Category", "Category"), t5 & "")
        t5 = IIf(t5 = "", "Equipment Item Stock Report", t5 & " Wise Equipment Item Stock Report")
        If chkitemgroup.Checked = True Then
            If Str = "" Then Str = "MstGen.name," Else Str = Str + "MstGen.name,"
        End If
        If chkitemcate.Checked = True Then
            If Str = "" Then Str = "MstItm.ItCate as Categery," Else Str = Str & "MstItm.ItCate as Categery,"
        End If
        ' CloQty is OpQty + InwQty - IssQty, and CloAmt follows the same pattern for amounts but
        ' is 0 whenever the closing quantity is 0. For example, opening 10, inward 5 and issued 15
        ' gives CloQty 0, so CloAmt is 0 even if the amounts do not cancel. WHERE 1 = 1 lets every
        ' later condition start with " and".
        sql = "SELECT  " & Str & " MstItm.CdItem AS ItemCode, MstItm.ItemNo, MstItm.ItemNmE AS ItemName, MstGen_1.Name AS Unit, " & _
        "MstItm.OpQty, MstItm.OpAmt, MstItm.InwQty, MstItm.InwAmt, MstItm.IssQty, MstItm.IssAmt, " & _
        "MstItm.OpQty + MstItm.InwQty - MstItm.IssQty AS CloQty, " & _
        "CloAmt= case when MstItm.OpQty + MstItm.InwQty - MstItm.IssQty<>0 Then MstItm.OpAmt + MstItm.InwAmt - MstItm.IssAmt Else 0 End," & _
        "MstGen_2.Name as Location  " & _
        "FROM MstItm INNER JOIN MstGen ON MstItm.ItGrCd = MstGen.MstID INNER JOIN MstGen MstGen_1 ON MstItm.PurchaseUnit = MstGen_1.MstID LEFT OUTER JOIN MstGen MstGen_2 ON MstItm.LocNm = MstGen_2.MstID  " & _
        "WHERE 1 = 1 AND MstItm.Data = 'ITM' AND MstGen.MstName = 'ITEM GROUP' AND MstGen_1.MstName = 'UNIT' AND MstGen_2.MstName='LOCATION'"


        ' The stock filter options: daily keeps items with any movement, rbopt2 keeps positive
        ' closing stock, rbopt3 keeps zero and rbopt4 keeps negative. Daily is tested first, so it
        ' wins over any of the others.
        If RbDailyTrj.Checked = True Then
            sql = sql & " and (MstItm.InwQty + MstItm.IssQty > 0)"

        ElseIf rbopt2.Checked = True Then
            sql = sql & " and (MstItm.OpQty + MstItm.InwQty - MstItm.IssQty > 0)"

        ElseIf rbopt3.Checked = True Then
            sql = sql & " and (MstItm.opqty + MstItm.inwqty - MstItm.issqty) = 0 "

        ElseIf rbopt4.Checked = True Then
            sql = sql & " and (MstItm.opqty + MstItm.inwqty - MstItm.issqty) < 0 "

        ElseIf rbopt1.Checked = True Then
            sql = sql & " and (MstItm.opqty + MstItm.inwqty + MstItm.issqty) >= 0 "

        End If
        ' Exact-match filters are added only for non-empty boxes, with single quotes doubled so a
        ' name containing an apostrophe still forms a valid SQL literal.
        If gridtxtitemnm.TextBox1.Text <> "" Then
            sql = sql & " and MstItm.ItemNmE = '" & Replace(gridtxtitemnm.TextBox1.Text, "'", "''") & "' "
        End If
        If GridtxtitemGroup.TextBox1.Text <> "" Then
            sql = sql & " and MstGen.Name = '" & Replace(GridtxtitemGroup.TextBox1.Text, "'", "''") & "' "
        End If

        If GridtxtitemCate.TextBox1.Text <> "" Then
            sql = sql & " and MstItm.ItCate = '" & Replace(GridtxtitemCate.TextBox1.Text, "'", "''") & "' "
        End If


        ' Grouping by group takes priority in the sort order, then category, then item name. This
        ' matches the row order the grouped layouts expect.
        If chkitemgroup.Checked = True Then
            sql = sql & " Order By MstGen.Name, MstItm.ItCate, MstItm.ItemNmE"
        ElseIf chkitemcate.Checked = True Then
            sql = sql & " Order By MstItm.ItCate, MstItm.ItemNmE"
        Else
            sql = sql & " Order By MstItm.ItemNmE "
        End If

        ' rsCompany is reused as the data recordset. If it is empty the method exits before R_Set1
        ' is touched, so the previous layout stays in place.
        rsCompany.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rsCompany.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rsCompany.Close()
            Exit Sub
        End If

        ' All three builders use report name 'SWIR' in R_Set1, so each one deletes those rows and
        ' writes its own columns before reading them back.
        cn1.Execute("Delete From R_Set1 where reportname='SWIR'")

        Dim GrpNm, GrpTot As String
        GrpNm = "" : GrpTot = ""

        ' The first argument of each Inst_RSet1 call names a column alias selected above, such as
        ' ItemNo, Location or CloQty. The daily layout shows quantities only.
        If RbDailyTrj.Checked = True Then
            Inst_RSet1("ItemNo", "Item No", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "Y", "ItemNo")
            Inst_RSet1("ItemName", "Item Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N")
            Inst_RSet1("Location", "Location", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N")
            Inst_RSet1("Unit", "UNIT", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N")
            Inst_RSet1("OpQty", "OPN QTY", 10, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N")
            Inst_RSet1("InwQty", "INW QTY", 10, 4, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N")
            Inst_RSet1("IssQty", "ISS QTY", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N")
            Inst_RSet1("CloQty", "CLO QTY", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N")
        ElseIf rbAll.Checked = True Then
            ' GrpNm and GrpTot hold the grouping columns for the totals: "name" is the MstGen.name
            ' column added through Str, and "Categery" is the category alias. They are passed to
            ' every quantity and amount column.
            Dim gr As String = ""
            GrpNm = ""
            GrpTot = ""
            If chkitemgroup.Checked = True Then
                t5 = "Group Wise Item Stock Report  ( Purchase Unit Wise )"
                If GrpNm = "" Then GrpNm = "name"
            End If

            If chkitemcate.Checked = True Then
                t5 = "Category Wise Item Stock Report  ( Purchase Unit Wise )"
                If GrpTot = "" Then GrpTot = "Categery"
            End If

            ' When both boxes are checked, this heading replaces the single group or category
            ' heading set just above.
            If chkitemgroup.Checked = True And chkitemcate.Checked = True Then
                t5 = "Group and Category Wise Item Stock Report  ( Purchase Unit Wise )"
            End If

            Call Inst_RSet1("ItemNo", "Item No", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "Y", "ItemNo")
            Call Inst_RSet1("ItemName", "Item Name", 25, 1, "T", "L", 1, "", gr, "", "", "", "N", "", "", "SWIR", "N")

            Inst_RSet1("Location", "Location", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N")
            Call Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N")
            Call Inst_RSet1("OpQty", "OPN QTY", 10, 2, "N", "R", 1, "0.00", GrpTot, GrpNm, "", "", "Y", "", "", "SWIR", "N")
            Call Inst_RSet1("OpAmt", "OPN AMT", 10, 3, "N", "R", 1, "0.00", GrpTot, GrpNm, "", "", "Y", "", "", "SWIR", "N")
            Call Inst_RSet1("InwQty", "INW QTY", 10, 4, "N", "R", 1, "0.00", GrpTot, GrpNm, "", "", "Y", "", "", "SWIR", "N")
            Call Inst_RSet1("InwAmt", "INW AMT", 10, 5, "N", "R", 1, "0.00", GrpTot, GrpNm, "", "", "Y", "", "", "SWIR", "N")
            Call Inst_RSet1("IssQty", "ISS QTY", 10, 6, "N", "R", 1, "0.00", GrpTot, GrpNm, "", "", "Y", "", "", "SWIR", "N")
            Call Inst_RSet1("IssAmt", "ISS AMT", 10, 7, "N", "R", 1, "0.00", GrpTot, GrpNm, "", "", "Y", "", "", "SWIR", "N")
            Call Inst_RSet1("CloQty", "CLO QTY", 10, 6, "N", "R", 1, "0.00", GrpTot, GrpNm, "", "", "Y", "", "", "SWIR", "N")
            Call Inst_RSet1("CloAmt", "CLO AMT", 10, 7, "N", "R", 1, "0.00", GrpTot, GrpNm, "", "", "Y", "", "", "SWIR", "N")

        ElseIf rbqty.Checked = True Then
            GrpNm = ""
            If chkitemgroup.Checked = True Then GrpTot = "name"
            If chkitemcate.Checked = True Then GrpNm = "Categery"
            Call Inst_RSet1("ItemNo", "Item No", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "Y", "ItemNo")
            Call Inst_RSet1("ItemName", "Item Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N")
            If chkitemcate.Checked = True And chkitemgroup.Checked = True Then
                Call Inst_RSet1("Categery", "Item Categery", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "Y", "ItemNo")
            End If
            Call Inst_RSet1("Location", "Location", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N")
            Call Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N")
            Call Inst_RSet1("OpQty", "OPN QTY", 10, 2, "N", "R", 1, "0.00", GrpNm, GrpTot, "", "", "Y", "", "", "SWIR", "N")
            Call Inst_RSet1("InwQty", "PUR QTY", 10, 4, "N", "R", 1, "0.00", GrpNm, GrpTot, "", "", "Y", "", "", "SWIR", "N")
            Call Inst_RSet1("IssQty", "MFG QTY", 10, 6, "N", "R", 1, "0.00", GrpNm, GrpTot, "", "", "Y", "", "", "SWIR", "N")
            Call Inst_RSet1("CloQty", "CLO QTY", 10, 6, "N", "R", 1, "0.00", GrpNm, GrpTot, "", "", "Y", "", "", "SWIR", "N")
        ElseIf rbamount.Checked = True Then
            Call Inst_RSet1("ItemNo", "Item No", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "Y", "ItemNo")
            Call Inst_RSet1("ItemName", "Item Name", 20, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N")
            If chkitemcate.Checked = True Then Call Inst_RSet1("Categery", "Item Categery", 15, 1, "T", "L", 1, "", "Categery", "", "", "", "N", "", "", "SWIR", "Y", "ItemNo")
            Call Inst_RSet1("Location", "Location", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N")
            Call Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N")
            Call Inst_RSet1("OpAmt", "OPN AMT", 10, 3, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N")
            Call Inst_RSet1("InwAmt", "INW AMT", 10, 5, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N")
            Call Inst_RSet1("IssAmt", "ISS AMT", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N")
            Call Inst_RSet1("CloAmt", "CLO AMT", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N")
        End If

        ' Reads the layout back ordered by AutoNo. If nothing was inserted, for example when no
        ' layout option matched, the report stops here and both recordsets are closed.
        sql = "select * from R_Set1 where reportName='SWIR' order By AutoNo"
        rs1.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rs1.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs1.Close()
            rsCompany.Close()
            Exit Sub
        End If

        ' The layout has to be applied before any export call, because those calls take only the
        ' data recordset and the text fields.
        ks002Lib.Set_Repot_Format(rs1)
        iERepoFileName = "C:\temp1\2.html"
        Call ServerDate()
        ' ComboBox1's text picks the output. WIN writes an HTML file and shows it in FrmBrowser,
        ' DOS writes a text file and runs the program under C:\Temp1 on it, and EXCEL exports
        ' directly. Any other text produces no output. t3 is stamped with a fresh server time read
        ' just above.
        If ComboBox1.Text = "WIN" Then
            t3 = "Print-Out Date Time : " & (ServerDateTime.ToString) & "" + ""
            ks002Lib.HTML_Export(rsCompany, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", , , , 8, "L")
            FrmBrowser.PL = "L"
            FrmBrowser.Show()
        ElseIf ComboBox1.Text = "DOS" Then
            t3 = "Print-Out Date Time : " & (ServerDateTime.ToString) & "" + ""
            ks002Lib.Text_Rpt(rsCompany, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            Shell("C:\Temp1\dpnt.exe C:\Temp1\2.txt,,,0")
        ElseIf ComboBox1.Text = "EXCEL" Then
            t3 = "Print-Out Date Time : " & (ServerDateTime.ToString) & "" + ""
            ks002Lib.Excel_Export(rsCompany, , t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, , , , , )
        End If
        rsCompany.Close()
        rs1.Close()

    End Sub

    ''' <summary>
    ''' Summarises approved MIN lines in the date range per item, unit and category. Qty is
    ''' SUM(Approvedqty) + SUM(IssRQty) and Amt is Qty times AVG(NewRate). For example, two lines
    ''' with approved 10 and 5, IssRQty 0 and 1 and rates 20 and 30 give Qty 16, Rate 25 and Amt
    ''' 400.
    ''' </summary>
    Private Sub Inw_Itm_Sum()
        Dim rs11 As New ADODB.Recordset
        Dim rsCompany As New ADODB.Recordset
        Dim rs As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        Dim hfdt1, hfdt2 As String
        ' hfdt1 holds the to-date and hfdt2 the from-date, which is why the range test below reads
        ' MINDt >= hfdt2 and <= hfdt1.
        hfdt1 = Microsoft.VisualBasic.Compatibility.VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        hfdt2 = Microsoft.VisualBasic.Compatibility.VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        rsCompany.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' t2 is set before the company check, so it is updated even when the method stops there.
        t2 = "DATE : " & hfdt2 & " TO " & hfdt1 & "" + ""
        If rsCompany.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rsCompany.Close()
            Exit Sub
        End If
        t1 = rsCompany.Fields("CmpNme").Value

        rsCompany.Close()
        t5 = "Item Min Report (Pur Unit Wise Item Summary) "
        ' In this query MstGen is joined on PurchaseUnit and limited to 'UNIT'. Branch matching
        ' uses branchno against TrnMIN.BranchNo, not the branch value decoded from EntNo as in the
        ' statement report.
        sql = "SELECT  MstItm.ItemNo, MstItm.ItemNmE AS ItemName, MstItm.ItCate as Categery, MstGen.Name AS Unit, " & _
        "SUM(TrnMINL.Approvedqty) + SUM(TrnMINL.IssRQty) AS Qty, AVG(TrnMINL.NewRate) AS Rate, AVG(TrnMINL.Chips_Disc) AS Chips_Disc, " & _
        "(SUM(TrnMINL.Approvedqty)+SUM(TrnMINL.IssRQty)) * AVG(TrnMINL.NewRate) AS Amt " & _
        "FROM TrnMINL INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo INNER JOIN " & _
        "MstItm ON TrnMINL.CdItem = MstItm.CdItem INNER JOIN " & _
        "MstGen ON MstItm.PurchaseUnit = MstGen.MstID " & _
        "WHERE TrnMINL.Approvedqty > 0 AND TrnMIN.MINDt >= '" & hfdt2 & "' AND TrnMIN.MINDt <= '" & hfdt1 & "' AND TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' And TrnMIN.BranchNo='" & branchno.ToString & "' AND (MstGen.MstName = 'UNIT') "

        If gridtxtitemnm.TextBox1.Text <> "" Then
            sql = sql & " and MstItm.ItemNmE = '" & Replace(gridtxtitemnm.TextBox1.Text, "'", "''") & "' "
        End If
        If GridtxtitemGroup.TextBox1.Text <> "" Then
            sql = sql & " and MstGen.Name = '" & Replace(GridtxtitemGroup.TextBox1.Text, "'", "''") & "' "
        End If

        If GridtxtitemCate.TextBox1.Text <> "" Then
            sql = sql & " and MstItm.ItCate = '" & Replace(GridtxtitemCate.TextBox1.Text, "'", "''") & "' "
        End If

        ' The GROUP BY lists every non-aggregated column in the SELECT, which SQL Server requires.
        ' Each item therefore gives one row per unit and category combination.
        sql = sql & " GROUP BY MstItm.ItemNmE , MstItm.ItemNo, MstGen.Name,MstItm.ItCate"
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        End If

        ' The layout is rebuilt only after the data is known to be non-empty, so an empty result
        ' leaves the previous 'SWIR' layout unchanged.
        cn1.Execute("Delete From R_Set1 where reportname='SWIR'")

        Call Inst_RSet1("ItemNo", "Item No", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
        Call Inst_RSet1("ItemName", "Item Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N")
        ' The category column is always shown. It is passed "Categery" as its grouping argument
        ' only when the category filter is on.
        If chkitemcate.Checked = True Then
            Call Inst_RSet1("Categery", "Item Categery", 15, 1, "T", "L", 1, "", "Categery", "", "", "", "N", "", "", "SWIR", "Y", "ItemNo")
        Else
            Call Inst_RSet1("Categery", "Item Categery", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "Y", "ItemNo")
        End If
        Call Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N")
        Call Inst_RSet1("Qty", "QTY", 10, 4, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N")
        Call Inst_RSet1("Rate", "AVG Rate", 10, 5, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "SWIR", "N")
        Call Inst_RSet1("Chips_disc", "DISCOUNT", 10, 5, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "SWIR", "N")
        Call Inst_RSet1("Amt", "AM0UNT", 10, 5, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N")

        sql = "select * from R_Set1 where reportName='SWIR' order By AutoNo"
        rs1.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rs1.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs1.Close()
            rs.Close()
            Exit Sub
        End If

        ks002Lib.Set_Repot_Format(rs1)
        iERepoFileName = "C:\temp1\2.html"
        Call ServerDate()
        ' In WIN mode both the HTML file and the text file are written from the same recordset.
        ' DOS and EXCEL each produce a single output.
        If ComboBox1.Text = "WIN" Then
            t3 = "Print-Out Date Time : " & (ServerDateTime.ToString) & "" + ""
            ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", , , , 8, "L")
            FrmBrowser.PL = "L"
            FrmBrowser.Show()
            t3 = "Print-Out Date Time : " & (ServerDateTime.ToString) & "" + ""
            ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
        ElseIf ComboBox1.Text = "DOS" Then
            t3 = "Print-Out Date Time : " & (ServerDateTime.ToString) & "" + ""
            ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            Shell("C:\Temp1\dpnt.exe C:\Temp1\2.txt,,,0")
        ElseIf ComboBox1.Text = "EXCEL" Then
            t3 = "Print-Out Date Time : " & (ServerDateTime.ToString) & "" + ""
            ks002Lib.Excel_Export(rs, , t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, , , , , )
        End If
        rs.Close()
        rs1.Close()

    End Sub

    ''' <summary>
    ''' Builds a movement ledger for one item. It computes an opening quantity from earlier
    ''' documents and writes an Opening row into TempDb.Dbo.Rpt_TStock. It then inserts MIN,
    ''' gate-pass MIN, issue and return rows for the period, re-reads them in date order to
    ''' recompute running balances, and exports the result.
    ''' </summary>
    Private Sub Itm_Sto_Det(ByVal IteNm As String, ByVal DT1 As Date, ByVal DT2 As Date)
        Dim FDT, TDT As Object
        ' FDT and TDT are the dd/mmm/yyyy strings placed into every date condition and into the
        ' Opening row below.
        FDT = Format(DT1, "dd/mmm/yyyy") : TDT = Format(DT2, "dd/mmm/yyyy")

        Dim rsCompany As New ADODB.Recordset
        Dim rs As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        rsCompany.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        t2 = "DATE : " & FDT & " TO " & TDT & "" + ""
        If rsCompany.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rsCompany.Close()
            Exit Sub
        End If
        t1 = rsCompany.Fields("CmpNme").Value

        rsCompany.Close()
        t4 = "Stock Statement Report"
        t5 = "Item Name :- " & IteNm
        ' Rpt_TStock is a single shared table with no per-user suffix. It is emptied at the start
        ' of each run.
        sql = "delete from TempDb.Dbo.Rpt_TStock "
        cn1.Execute(sql)

        Dim OpQty, LoadQty As Double
        Dim iteno As Integer = 0
        ' The item is looked up by exact name with quotes doubled. Only the first row's CdItem is
        ' used, so every later query filters by that code.
        sql = "select * from MstItm Where ItemNmE = '" & Replace(IteNm, "'", "''") & "' "
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        End If
        iteno = rs.Fields("CdItem").Value
        rs.Close()
        LoadQty = 0.0 : OpQty = 0.0
        sql = " SELECT SUM(TrnMINL.AppUnitqty) + SUM(TrnMINL.IssRQty) AS qty" + _
        " FROM TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem AND TrnMINL.CdItem = MstItm.CdItem" + _
        " WHERE TrnMINL.IsEditDel = 'C' AND MstItm.Data = 'ITM'" + _
        " AND TrnMINL.CdItem = '" & iteno.ToString & "' AND TrnMINL.EntNo / 1000000 * - 1 = '" & branch.ToString & "'"
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' With an aggregate query the recordset holds one row, and SUM returns NULL when nothing
        ' matches. The IsDBNull test turns that NULL into 0, and Val turns the value into a Double
        ' before it is added to LoadQty.
        If (rs.AbsolutePosition <> -1) Then
            LoadQty = LoadQty + Val(IIf(IsDBNull(rs.Fields("Qty").Value) = True, 0, rs.Fields("Qty").Value))
        End If
        rs.Close()

        ' Approved MIN quantities dated before the from-date, for this branchno, are added to the
        ' opening quantity.
        sql = " SELECT Sum(TrnMINL.Approvedqty)  AS qty" + _
        " FROM TrnMINL INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo " + _
        " Where TrnMIN.MINDt < '" & FDT & "' And TrnMIN.BranchNo='" & branchno.ToString & "' " + _
        " and CdItem = " & iteno
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If (rs.AbsolutePosition <> -1) Then
            LoadQty = LoadQty + Val(IIf(IsDBNull(rs.Fields("Qty").Value) = True, 0, rs.Fields("Qty").Value))
        End If
        rs.Close()

        ' Department returns dated before the from-date are added back to the opening quantity.
        sql = "SELECT SUM(TrnReturnL.RetQty) AS Qty FROM TrnReturn INNER JOIN " + _
        " TrnReturnL ON TrnReturn.EntNo = TrnReturnL.EntNo INNER JOIN " + _
        " MstItm ON TrnReturnL.CdItem = MstItm.CdItem " + _
        " WHERE TrnReturn.RetDt < '" & FDT & "' AND (TrnReturn.IsEditDel = 'c') and TrnReturnL.CdItem = " & iteno
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If (rs.AbsolutePosition <> -1) Then
            LoadQty = LoadQty + Val(IIf(IsDBNull(rs.Fields("Qty").Value) = True, 0, rs.Fields("Qty").Value))
        End If
        rs.Close()

        ' Issued quantities dated before the from-date are subtracted, giving the stock on hand at
        ' the start of the period.
        sql = " SELECT Sum(TrnSubIssueL.PQty) AS Qty " + _
        " FROM TrnIssue INNER JOIN TrnSubIssueL ON TrnIssue.EntNo = TrnSubIssueL.EntNo " + _
        " Where TrnIssue.IssueDt < '" & FDT & "' And TrnIssue.BranchNo='" & branchno.ToString & "' " + _
        " AND TrnIssue.IsEditDel = 'C' " + _
        " and TrnSubIssueL.CdItem = " & iteno
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If (rs.AbsolutePosition <> -1) Then
            LoadQty = LoadQty - Val(IIf(IsDBNull(rs.Fields("Qty").Value) = True, 0, rs.Fields("Qty").Value))
        End If
        rs.Close()

        ' The Opening row carries LoadQty as both its opening and closing quantity, with every
        ' movement column set to 0.
        OpQty = LoadQty
        sql = "insert into TempDb.Dbo.Rpt_TStock(Party_Dept_Nm,Inw_Iss_Dt,Opn_Qty,Inw_Qty,Iss_Qty,IssR_Qty,GP_Qty,Clo_Qty) " + _
        "Values('Opening','" & FDT & "','" & LoadQty.ToString & "','0','0','0','0','" & LoadQty.ToString & "')"
        cn1.Execute(sql)

        ' MIN lines whose MinType is not 'G' go into the Inw_Qty column, while 'G' lines in the
        ' next query go into GP_Qty. Both add to the running OpQty stored as Clo_Qty. These
        ' interim closing values are recomputed later in date order.
        sql = "SELECT TrnMIN.Series+ '-' + LTRIM(STR(TrnMIN.CdMINNo)) AS CdMINNo, TrnMIN.MINDt, MstLedger.LedNmE AS PartyName, " + _
            "TrnMINL.Approvedqty  AS MINQty FROM TrnMIN INNER JOIN MstLedger ON " + _
            "TrnMIN.CdSupplier = MstLedger.CdLed INNER JOIN TrnMINL ON " + _
            "TrnMIN.EntNo = TrnMINL.EntNo " + _
            "where TrnMINL.CdItem = " & iteno & " And TrnMIN.MINDt >= '" & FDT & "' And TrnMIN.MINDt <= '" & TDT & "' " + _
            "and TrnMINL.Approvedqty > 0 And TrnMIN.BranchNo='" & branchno.ToString & "' And TrnMIN.IsEditDel='C' " + _
            "and TrnMin.MinType<>'G'"
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If (rs.AbsolutePosition <> -1) Then
            rs.MoveFirst()
            Do While Not rs.EOF
                OpQty = OpQty + rs.Fields("MINQty").Value
                ' The "MMM" format gives a month abbreviation, which matches the dd/mmm/yyyy form
                ' used for FDT in the Opening row.
                Dim Dt As String = Format(rs.Fields("MINDt").Value, "dd/MMM/yyyy")
                sql = ("insert into TempDb.Dbo.Rpt_TStock(Party_Dept_Nm,Inw_Iss_Dt,Opn_Qty,Inw_Qty,Iss_Qty,IssR_Qty,GP_Qty,Clo_Qty)" + "" + _
                 "Values('" + Replace(rs.Fields("PartyName").Value.ToString, "'", "''") + "','" + Dt + "','" + "0" + "','" + CType(rs.Fields("MINQty").Value, String) + _
                 "','" + "0" + "','" + "0" + "','" + "0" + "','" + OpQty.ToString + "')")
                cn1.Execute(sql)
                rs.MoveNext()
            Loop

        End If
        rs.Close()

        sql = "SELECT TrnMIN.Series+ '-' + LTRIM(STR(TrnMIN.CdMINNo)) AS CdMINNo, TrnMIN.MINDt, MstLedger.LedNmE AS PartyName, " + _
        "TrnMINL.Approvedqty  AS MINQty FROM TrnMIN INNER JOIN MstLedger ON " + _
        "TrnMIN.CdSupplier = MstLedger.CdLed INNER JOIN TrnMINL ON " + _
        "TrnMIN.EntNo = TrnMINL.EntNo " + _
        "where TrnMINL.CdItem = " & iteno & " And TrnMIN.MINDt >= '" & FDT & "' And TrnMIN.MINDt <= '" & TDT & "' " + _
        "and TrnMINL.Approvedqty > 0 And TrnMIN.BranchNo='" & branchno.ToString & "' And TrnMIN.IsEditDel='C' " + _
        "and TrnMin.MinType='G'"
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If (rs.AbsolutePosition <> -1) Then
            rs.MoveFirst()
            Do While Not rs.EOF
                OpQty = OpQty + rs.Fields("MINQty").Value
                Dim DtG As String = Format(rs.Fields("MINDt").Value, "dd/MMM/yyyy")
                sql = ("insert into TempDb.Dbo.Rpt_TStock(Party_Dept_Nm,Inw_Iss_Dt,Opn_Qty,Inw_Qty,Iss_Qty,IssR_Qty,GP_Qty,Clo_Qty)" + "" + _
                 "Values('" + Replace(rs.Fields("PartyName").Value.ToString, "'", "''") + "','" + DtG + "','" + "0" + "','" + "0" + _
                 "','" + "0" + "','" + "0" + "','" + CType(rs.Fields("MINQty").Value, String) + "','" + OpQty.ToString + "')")
                cn1.Execute(sql)
                rs.MoveNext()
            Loop
        End If
        rs.Close()

        ' Issue lines to departments within the period reduce the running balance and fill
        ' Iss_Qty. Only lines with TrnSubIssueL.Issue > 0 are included.
        sql = "SELECT TrnIssue.Series+ '-' + LTRIM(STR( TrnIssue.CdIssueNo)) As CdIssueNo, TrnIssue.IssueDt, MstGen.Name AS DeptName," + _
        "TrnSubIssueL.PQty as issue FROM TrnIssue INNER JOIN TrnSubIssueL ON " + _
        "TrnIssue.EntNo = TrnSubIssueL.EntNo INNER JOIN MstGen ON " + _
        "TrnIssue.CdDept = MstGen.MstID " + _
        "where TrnSubIssueL.CdItem = " & iteno & " And TrnIssue.IssueDt >= '" & FDT & "' And TrnIssue.IssueDt <= '" & TDT & "' " + _
        "And  MstGen.MstName = 'DEPARTMENT' and TrnSubIssueL.Issue > 0 And TrnIssue.BranchNo='" & branchno.ToString & "' " + _
        " AND TrnIssue.IsEditDel = 'C'"
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If (rs.AbsolutePosition <> -1) Then
            rs.MoveFirst()
            Do While Not rs.EOF
                OpQty = OpQty - rs.Fields("issue").Value
                Dim DtI As String = Format(rs.Fields("IssueDt").Value, "dd/MMM/yyyy")
                sql = ("insert into TempDb.Dbo.Rpt_TStock(Party_Dept_Nm,Inw_Iss_Dt,Opn_Qty,Inw_Qty,Iss_Qty,IssR_Qty,GP_Qty,Clo_Qty)" + "" + _
                 "Values('" + Replace(rs.Fields("DeptName").Value.ToString, "'", "''") + "','" + DtI + "','" + "0" + "','" + "0" + _
                 "','" + CType(rs.Fields("Issue").Value, String) + "','" + "0" + "','" + "0" + "','" + OpQty.ToString + "')")
                cn1.Execute(sql)
                rs.MoveNext()
            Loop
        End If
        rs.Close()

        ' Department returns within the period raise the running balance and fill IssR_Qty. This
        ' table matches branchno through its Branch column.
        sql = "SELECT TrnReturn.Series + '-' + LTRIM(STR(TrnReturn.RetNo)) AS IssRetNo, TrnReturn.RetDt, MstGen.Name AS DeptName, " + _
                "TrnReturnL.RetQty AS IssRetQty FROM TrnReturn INNER JOIN MstGen ON " + _
                "TrnReturn.Depid = MstGen.MstID INNER JOIN TrnReturnL ON " + _
                "TrnReturn.EntNo = TrnReturnL.EntNo WHERE MstGen.MstName = 'DEPARTMENT' AND " + _
                "TrnReturnL.CdItem = " & iteno & " AND TrnReturnL.RetQty > 0 AND TrnReturn.IsEditDel = 'C' AND " + _
                "TrnReturn.RetDt >= '" & FDT & "' AND TrnReturn.RetDt <= '" & TDT & "' AND TrnReturn.Branch = '" & branchno.ToString & "'"
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If (rs.AbsolutePosition <> -1) Then
            rs.MoveFirst()
            Do While Not rs.EOF
                OpQty = OpQty + rs.Fields("IssRetQty").Value
                Dim Dt3 As String = Format(rs.Fields("RetDt").Value, "dd/MMM/yyyy")
                sql = ("insert into TempDb.Dbo.Rpt_TStock(Party_Dept_Nm,Inw_Iss_Dt,Opn_Qty,Inw_Qty,Iss_Qty,IssR_Qty,GP_Qty,Clo_Qty)" + "" + _
                 "Values('" + Replace(rs.Fields("DeptName").Value.ToString, "'", "''") + "','" + Dt3 + "','" + "0" + "','" + "0" + _
                 "','" + "0" + "','" + CType(rs.Fields("IssRetQty").Value, String) + "','" + "0" + "','" + OpQty.ToString + "')")
                cn1.Execute(sql)
                rs.MoveNext()
            Loop
        End If
        rs.Close()

        ' The rows above were inserted grouped by document type, not by date, so their Clo_Qty
        ' values do not follow the calendar. They are read back sorted by date and name, the table
        ' is emptied, and each row is inserted again with a recomputed running balance, so AutoNo
        ' then follows date order.
        sql = "select * from TempDb.Dbo.Rpt_TStock order by inw_iss_dt,party_dept_nm"
        Me.cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        ' The reader is opened on cn before cn1 deletes the rows, so the sorted rows are read
        ' through this reader while the table is refilled.
        dr = cmd.ExecuteReader()
        cn1.Execute("Delete from TempDb.Dbo.Rpt_TStock")
        dr.Read()
        Dim Party_Dept_Nm, Inw_Iss_Dt As String
        Party_Dept_Nm = "" : Inw_Iss_Dt = "  /  /    "
        Dim Opn_Qty, Inw_Qty, Iss_Qty, Issr_Qty, Clo_Qty, PVClo_Qty, Gp_Qty As Double
        Opn_Qty = 0.0 : Inw_Qty = 0.0 : Iss_Qty = 0 : Issr_Qty = 0 : Clo_Qty = 0 : PVClo_Qty = 0 : Gp_Qty = 0.0
        If dr.HasRows = True Then
            ' The first sorted row keeps its stored Opn_Qty, and every later row takes the
            ' previous closing balance. Clo is Opn + Inw - Iss + IssR + GP. For example, opening
            ' 50, then inward 20 gives 70, then an issue of 30 gives 40.
            Opn_Qty = dr("Opn_Qty") : Party_Dept_Nm = dr("Party_Dept_Nm") : Inw_Iss_Dt = Format(dr("Inw_Iss_Dt"), "dd/MMM/yyyy")
            Inw_Qty = dr("Inw_Qty") : Iss_Qty = dr("Iss_Qty") : Issr_Qty = dr("Issr_Qty") : Gp_Qty = dr("Gp_Qty")
            Clo_Qty = (Opn_Qty + Inw_Qty) - (Iss_Qty) + Issr_Qty + Gp_Qty
            sql = "insert into TempDb.Dbo.Rpt_TStock(Party_Dept_Nm,Inw_Iss_Dt,Opn_Qty,Inw_Qty,Iss_Qty,IssR_Qty,GP_Qty,Clo_Qty)" + _
  "Values('" + Replace(Party_Dept_Nm, "'", "''") + "','" + Inw_Iss_Dt + "','" + Opn_Qty.ToString + "','" + Inw_Qty.ToString + "','" + Iss_Qty.ToString + "','" + Issr_Qty.ToString + "','" + Gp_Qty.ToString + "','" + Clo_Qty.ToString + "')"
            cn1.Execute(sql)
            ' Carrying the closing quantity into the next row's opening is what turns the separate
            ' movements into a running ledger.
            Opn_Qty = Clo_Qty
            While dr.Read

                Party_Dept_Nm = dr("Party_Dept_Nm") : Inw_Iss_Dt = Format(dr("Inw_Iss_Dt"), "dd/MMM/yyyy")
                Inw_Qty = dr("Inw_Qty") : Iss_Qty = dr("Iss_Qty") : Issr_Qty = dr("Issr_Qty") : Gp_Qty = dr("Gp_Qty")
                Clo_Qty = (Opn_Qty + Inw_Qty) - (Iss_Qty) + Issr_Qty + Gp_Qty
                sql = "insert into TempDb.Dbo.Rpt_TStock(Party_Dept_Nm,Inw_Iss_Dt,Opn_Qty,Inw_Qty,Iss_Qty,IssR_Qty,GP_Qty,Clo_Qty)" + _
                  "Values('" + Replace(Party_Dept_Nm, "'", "''") + "','" + Inw_Iss_Dt + "','" + Opn_Qty.ToString + "','" + Inw_Qty.ToString + "','" + Iss_Qty.ToString + "','" + Issr_Qty.ToString + "','" + Gp_Qty.ToString + "','" + Clo_Qty.ToString + "')"
                cn1.Execute(sql)
                Opn_Qty = Clo_Qty
            End While
        End If
        cn.Close()

        ' Reading by autono returns the rewritten rows in the date order they were inserted above.
        sql = "select * from TempDb.Dbo.Rpt_TStock order by autono"
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        End If

        ' The opening and closing quantity columns are passed an empty string where the movement
        ' columns pass "Y".
        cn1.Execute("Delete From R_Set1 where reportname='SWIR'")
        Call Inst_RSet1("Party_Dept_Nm", "Party/Dept Name", 30, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N")
        Call Inst_RSet1("Inw_Iss_Dt", "Inw/Iss Dt", 10, 2, "D", "R", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "SWIR", "N")
        Call Inst_RSet1("Opn_Qty", "OPN QTY", 10, 2, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "SWIR", "N")
        Call Inst_RSet1("Inw_Qty", "INW QTY", 10, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N")
        Call Inst_RSet1("Iss_Qty", "ISS QTY", 10, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N")
        Call Inst_RSet1("IssR_Qty", "ISSR QTY", 10, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N")
        Call Inst_RSet1("GP_Qty", "GP QTY", 10, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N")
        Call Inst_RSet1("Clo_Qty", "CLO QTY", 10, 2, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "SWIR", "N")

        sql = "select * from R_Set1 where reportName='SWIR' order By AutoNo"
        rs1.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rs1.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs1.Close()
            rs.Close()
            Exit Sub
        End If

        ks002Lib.Set_Repot_Format(rs1)
        iERepoFileName = "C:\temp1\2.html"
        Call ServerDate()
        If ComboBox1.Text = "WIN" Then
            t3 = "Print-Out Date Time : " & (ServerDateTime.ToString) & "" + ""
            ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", , , , 8, "L")
            FrmBrowser.PL = "L"
            FrmBrowser.Show()
        ElseIf ComboBox1.Text = "DOS" Then
            t3 = "Print-Out Date Time : " & (ServerDateTime.ToString) & "" + ""
            ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            Shell("C:\Temp1\dpnt.exe C:\Temp1\2.txt,,,0")
        ElseIf ComboBox1.Text = "EXCEL" Then
            t3 = "Print-Out Date Time : " & (ServerDateTime.ToString) & "" + ""
            ks002Lib.Excel_Export(rs, , t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, , , , , )
        End If
        rs.Close()
        rs1.Close()
    End Sub

    ''' <summary>
    ''' Every change to the combo text is saved at once, so the next Load restores it. A cleared box
    ''' saves "WIN", which matches the fallback used in Load.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "SWI_RPT_Type", "SWI RPT Type", "WIN")
        Else
            INIWrite(sPath, "SWI_RPT_Type", "SWI RPT Type", ComboBox1.Text)
        End If
    End Sub

    ''' <summary>
    ''' Daily transaction mode uses only the to-date, so the from-date picker and its label are
    ''' hidden. The column-layout options are disabled because itm_Sto_Stmt tests RbDailyTrj first
    ''' and uses its own quantity-only layout.
    ''' </summary>
    Private Sub RbDailyTrj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbDailyTrj.CheckedChanged
        If RbDailyTrj.Checked = True Then
            Panel4.Enabled = False
            dtpickerfrom.Visible = False
            lblfrom.Visible = False
            rbAll.Enabled = False
            rbqty.Enabled = False
            rbamount.Enabled = False
        Else
            Panel4.Enabled = True
            dtpickerfrom.Visible = True
            lblfrom.Visible = True
            rbAll.Enabled = True
            rbqty.Enabled = True
            rbamount.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all three lookups. Pressing Enter (character code 13) sends a Tab, so the
    ''' user moves to the next control without leaving the keyboard.
    ''' </summary>
    Private Sub gridtxtitemnm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtitemnm.TKeyPress, GridtxtitemGroup.TKeyPress, GridtxtitemCate.TKeyPress
        If (Asc(e.KeyChar) = 13) Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
    End Sub

End Class
End Namespace
