' Builds an audit report of who created, edited, deleted or approved records within a date range,
' in one of three modes picked by radio buttons: per-document transaction tables, the TrnLog
' master log, or item rate entries. On load the form does several things. It sets the date range
' and restores the output format saved in an INI file. It also fetches the user's rights and
' prepares the lookup controls, and the mode radio handlers refill the module and action combos.
' Printing empties the shared scratch table Rpt_TransactionLog, fills it with INSERT...SELECT
' statements for the chosen mode, fixes up hosts, users and dates, and reads it back through a
' WHERE clause built from the filter controls. The report column layout is then rebuilt in R_Set1
' under ReportName 'TranLog', and the rows go to HTML, text or Excel output through the ks002Lib
' routines.
Imports ADODB.DataTypeEnum
Imports ADODB.LockTypeEnum
Imports ADODB.CursorTypeEnum
Imports ADODB.CursorOptionEnum
Imports System.Data.SqlClient
Imports System.Object
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Public Class Frm_TransactionLogReport
    ''' <summary>
    ''' t1, t2, t3 and t5 are rewritten on every print click and passed as header texts to the
    ''' export routines. t1 gets the company name, t2 the date range caption, t3 the print timestamp
    ''' and t5 the report title.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    ''' <summary>
    ''' cmd and dr are shared by the print handler and the mode radio handlers. Each of these
    ''' replaces them with a new command and reader on cn.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim i As Integer
    Dim j As Integer = 0
    ''' <summary>
    ''' hfqry holds only the date range condition. hfqry1 starts as a copy of it, gains the user,
    ''' host, module and action conditions, and is appended to the final SELECT on
    ''' Rpt_TransactionLog.
    ''' </summary>
    Dim hfqry As String
    Dim hfqry1 As String
    Dim sql11 As String
    ''' <summary>
    ''' The output format is read from this INI file at load and written back to it whenever
    ''' ComboBox1's text changes. Both calls use the same section and key strings.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String

    ''' <summary>
    ''' Filled by Get_Right during load and checked again on every print click, so the print button
    ''' follows the rights fetched when the form opened.
    ''' </summary>
    Dim URights As URR

    Private Sub TransactionLogReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ServerDate() runs first because the end picker below is filled from ServerDateTime.
        ServerDate()
        ' When the current time falls inside the fromdate..todate period, the end picker is capped
        ' at the server's current date instead of the period end. Otherwise both pickers show the
        ' whole period.
        If Now >= fromdate And Now <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If

        ' A stored "WIN" and an empty value (nothing saved yet) both show "WIN", and any other
        ' stored text is shown as it is. Assigning ComboBox1.Text raises TextChanged when the text
        ' differs, which writes the value straight back to the file.
        sValue = INIRead(sPath, "TL_RPT_Type", "TL RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If

        ' Rights are looked up for the current user, branch and the Tag of the menu item that
        ' opens this form. The result lands in URights.
        Get_Right(UserCode, MDIParent1.TransactionLogReportToolStripMenuItem.Tag, branch, 1, URights)
        ' Builds a letter summary of the rights for LblRight. Each flag equal to 1 appends its
        ' letter in the fixed order A, E, D, F, V, P. So Add=1, Del=1 and Printing=1 with the
        ' others 0 shows "ADP", and no rights leaves the label empty.
        Dim t As String
        t = ""
        If URights.Add = 1 Then
            t = t & "A"
        End If
        If URights.Edit = 1 Then
            t = t & "E"
        End If
        If URights.Del = 1 Then
            t = t & "D"
        End If
        If URights.Fshow = 1 Then
            t = t & "F"
        End If
        If URights.VEIW = 1 Then
            t = t & "V"
        End If
        If URights.Printing = 1 Then
            t = t & "P"
        End If
        LblRight.Text = t

        ' A Printing flag of 0 disables the button, and any other value enables it.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        ' When this changes the radio's state, it raises rbtTransactionLog_CheckedChanged, which
        ' fills cmbModuleName with the transaction module list before the index is set below.
        rbtTransactionLog.Checked = True

        ' The lookup controls get their source query, display field and table here. At print time
        ' the text chosen in gridtxtUser filters UserName and the text in gridtxtHost filters
        ' Hostnm.
        gridtxtUser.DbQuery = "SELECT UserNm,CdUser FROM MstAddUser Order By UserNm"
        gridtxtUser.fieldnm = "UserNm"
        gridtxtUser.TabNm = "MstAddUser"
        gridtxtUser.CheckValue = True

        gridtxtHost.DbQuery = "SELECT HostNm,Id FROM MstHost Order By HostNm"
        gridtxtHost.fieldnm = "HostNm"
        gridtxtHost.TabNm = "MstHost"
        gridtxtHost.CheckValue = True

        ' With Sorted on, "*All*" sorts ahead of the letter-named entries because '*' comes before
        ' letters, so index 0 selects it.
        cmbModuleName.Sorted = True
        cmbModuleName.SelectedIndex = 0

        ' Action captions for the transaction and master modes. Sorted gives "*All*", "Created",
        ' "Deleted", "Edited", so index 0 is "*All*". rbtItemRate_CheckedChanged replaces this
        ' list whenever that radio toggles.
        cmbAction.Items.Add("*All*")
        cmbAction.Items.Add("Deleted")
        cmbAction.Items.Add("Created")
        cmbAction.Items.Add("Edited")
        cmbAction.Sorted = True
        cmbAction.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' frmset(Me) is called after InitializeComponent so that the designer-created controls already
    ''' exist when it works on the form.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        frmset(Me)
    End Sub

    ''' <summary>
    ''' Builds the whole report in one pass: header texts, the filter clause, a refill of
    ''' Rpt_TransactionLog for the chosen mode, the R_Set1 column layout, and finally the export
    ''' chosen in ComboBox1. It stops with "Record Not Found" when the company row, the filtered
    ''' rows or the layout rows are missing.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Rights are checked again on every click, so a click with Printing 0 does nothing.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        If btnprint1.Enabled = False Then
            Exit Sub
        End If

        Dim rscmd As New ADODB.Recordset
        Dim rs As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        Dim rscmp As New ADODB.Recordset

        Dim td As String
        Dim fd As String

        ' Both filter strings are fields, so they are cleared here, otherwise the previous run's
        ' conditions would be appended again.
        hfqry = ""
        hfqry1 = ""

        ' Both dates become text in day, abbreviated month name and four-digit year order. Every
        ' statement below passes that text to CONVERT with style 106, the day, month name, year
        ' style.
        td = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        fd = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")

        ' The company name for the header comes from the first MstCmp row. With no row the report
        ' stops before the scratch table is touched.
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        rscmp.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

        t2 = "DATE : " & fd & " TO " & td & ""

        If rscmp.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rscmp.Close()
            Exit Sub
        End If
        t1 = rscmp.Fields("CmpNme").Value

        rscmp.Close()

        ' The date condition applies to the scratch table's TransactionDate, from midnight of the
        ' first day through 23:59:59 of the last, so both end days count in full. Because hfqry
        ' was just cleared, the first branch builds it with a leading WHERE.
        If dtpickerto.Text <> "" And dtpickerfrom.Text <> "" Then
            If hfqry = "" Then
                hfqry = " where TransactionDate >=  Convert(DateTime,'" & fd & " 00:00:00', 106) and TransactionDate <= Convert(DateTime,'" & td & " 23:59:59', 106)"
            Else
                hfqry = hfqry & " and TransactionDate >= Convert(DateTime,'" & fd & " 00:00:00', 106) and TransactionDate <= Convert(DateTime,'" & td & " 23:59:59', 106)"
            End If
        End If
        ' Each later filter adds " Where" while hfqry1 is still empty and " And" otherwise, so the
        ' clause stays valid for any combination. For example, a date range plus user abc gives "
        ' where TransactionDate ... And UserName ='abc'".
        hfqry1 = hfqry

        ' Single quotes in the entered text are doubled, so a name typed as ab'c becomes ab''c
        ' inside the SQL literal and is compared as ab'c.
        If gridtxtUser.TextBox1.Text <> "" Then
            If hfqry1 = "" Then
                hfqry1 = " Where UserName ='" & Replace(gridtxtUser.TextBox1.Text, "'", "''") & "'"
            Else
                hfqry1 = hfqry1 & " And UserName ='" & Replace(gridtxtUser.TextBox1.Text, "'", "''") & "'"
            End If
        End If

        If gridtxtHost.TextBox1.Text <> "" Then
            If hfqry1 = "" Then
                hfqry1 = " Where Hostnm ='" & Replace(gridtxtHost.TextBox1.Text, "'", "''") & "'"
            Else
                hfqry1 = hfqry1 & " And Hostnm ='" & Replace(gridtxtHost.TextBox1.Text, "'", "''") & "'"
            End If
        End If

        ' The empty Then branch adds no module condition for "*All*" or an empty selection. In
        ' item rate mode ModuleName holds item names, so this filter then picks a single item.
        If cmbModuleName.SelectedItem = "*All*" Or cmbModuleName.SelectedItem = "" Then
        Else
            If hfqry1 = "" Then
                hfqry1 = " Where ModuleName ='" & Replace(CStr(cmbModuleName.SelectedItem), "'", "''") & "'"
            Else
                hfqry1 = hfqry1 & " And ModuleName ='" & Replace(CStr(cmbModuleName.SelectedItem), "'", "''") & "'"
            End If
        End If

        ' Maps the action caption to a one-letter TransactionType code, and the letters depend on
        ' the mode. In item rate mode Approved, Pending and Cleared give A, P and C, matching
        ' TrnItemRate.Approve. In the other modes Deleted, Created and Edited give D, C and E,
        ' matching IsEditDel.
        Dim TRNType As String
        TRNType = ""
        If rbtItemRate.Checked = True Then
            If cmbAction.SelectedItem = "Approved" Then
                TRNType = "A"
            ElseIf cmbAction.SelectedItem = "Pending" Then
                TRNType = "P"
            ElseIf cmbAction.SelectedItem = "Cleared" Then
                TRNType = "C"
            End If
        Else
            If cmbAction.SelectedItem = "Deleted" Then
                TRNType = "D"
            ElseIf cmbAction.SelectedItem = "Created" Then
                TRNType = "C"
            ElseIf cmbAction.SelectedItem = "Edited" Then
                TRNType = "E"
            End If
        End If

        ' For "*All*" TRNType stays empty, but no condition is added in that case, so the empty
        ' code never reaches the query.
        If cmbAction.SelectedItem = "*All*" Or cmbAction.SelectedItem = "" Then
        Else
            If hfqry1 = "" Then
                hfqry1 = " Where TransactionType ='" & TRNType & "'"
            Else
                hfqry1 = hfqry1 & " And TransactionType ='" & TRNType & "'"
            End If
        End If

        ' Report title passed as the last header text to every export routine.
        t5 = "Transaction Log Report"

        ' Rpt_TransactionLog is a scratch table that is emptied and rebuilt on every print.
        ' Opening a recordset on the DELETE statement runs it on cn1.
        sql = "Delete from Rpt_TransactionLog"
        rscmp.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

        ' Transaction mode runs one INSERT...SELECT per source table. Each one tags its rows with
        ' a fixed ModuleName that matches an entry in cmbModuleName, and with the source table
        ' name in TableName, which the update pass further down uses.
        If rbtTransactionLog.Checked = True Then
            ' A Budget row is taken when either its UserDt or its DelUserDt lies in the range, so
            ' records deleted in the range appear even if they were created earlier. fd carries no
            ' time (midnight), while td is extended to 23:59:59. RefNo is blank and OldEntNo is 0.
            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'Budget' AS ModuleName, '' As RefNo,0 AS OldEntno, TrnBudget.EntNo, TrnBudget.Host, MstAddUser.UserNm, TrnBudget.UserDt, TrnBudget.IsEditDel,'TrnBudget' AS TableName FROM MstAddUser INNER JOIN TrnBudget ON MstAddUser.CdUser = TrnBudget.CdUser WHERE (TrnBudget.UserDt >= Convert(DateTime,'" & fd & "', 106) and TrnBudget.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnBudget.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnBudget.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            ' Each Open on rs1 in this section only serves to run its statement on cn1. The same
            ' recordset object is reused for every insert and update that follows.
            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' Dispatch rows take RefNo from DispatchNo and OldEntNo from CdOldEnt, under the same
            ' either-date rule.
            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'Dispatch' AS ModuleName, TrnDispatch.DispatchNo, TrnDispatch.CdOldEnt, TrnDispatch.EntNo, TrnDispatch.Host, MstAddUser.UserNm, TrnDispatch.UserDt, TrnDispatch.IsEditDel, 'TrnDispatch' AS TableName FROM MstAddUser INNER JOIN TrnDispatch ON MstAddUser.CdUser = TrnDispatch.CdUser WHERE (TrnDispatch.UserDt >= Convert(DateTime,'" & fd & "', 106) and TrnDispatch.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnDispatch.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnDispatch.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' FGIInward rows use PackingNo as the reference number.
            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'FGIInward' AS ModuleName, TrnFGIInward.PackingNo, TrnFGIInward.CdOldEnt, TrnFGIInward.Entno, TrnFGIInward.Host, MstAddUser.UserNm, TrnFGIInward.UserDt, TrnFGIInward.IsEditDel, 'TrnFGIInward' AS TableName FROM MstAddUser INNER JOIN TrnFGIInward ON MstAddUser.CdUser = TrnFGIInward.CdUser WHERE  (TrnFGIInward.UserDt >= Convert(DateTime,'" & fd & "', 106) and  TrnFGIInward.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnFGIInward.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnFGIInward.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' Rows from TrnGRNENC get the ModuleName "GRN Encloser", with CdENCNo as the
            ' reference.
            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'GRN Encloser' AS ModuleName, TrnGRNENC.CdENCNo, TrnGRNENC.CdOldEnt, TrnGRNENC.Entno, TrnGRNENC.Host, MstAddUser.UserNm, TrnGRNENC.UserDt, TrnGRNENC.IsEditDel, 'TrnGRNENC' AS TableName FROM MstAddUser INNER JOIN TrnGRNENC ON MstAddUser.CdUser = TrnGRNENC.CdUser WHERE  (TrnGRNENC.UserDt >= Convert(DateTime,'" & fd & "', 106) and  TrnGRNENC.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnGRNENC.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnGRNENC.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' PhysicalDispatch rows use PhysicalDispNo as the reference number.
            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'PhysicalDispatch' AS ModuleName, TrnPhysicalDispatch.PhysicalDispNo, TrnPhysicalDispatch.CdOldEnt, TrnPhysicalDispatch.EntNo, TrnPhysicalDispatch.Host, MstAddUser.UserNm, TrnPhysicalDispatch.UserDt, TrnPhysicalDispatch.IsEditDel, 'TrnPhysicalDispatch' AS TableName FROM MstAddUser INNER JOIN TrnPhysicalDispatch ON MstAddUser.CdUser = TrnPhysicalDispatch.CdUser WHERE (TrnPhysicalDispatch.UserDt >= Convert(DateTime,'" & fd & "', 106) and  TrnPhysicalDispatch.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnPhysicalDispatch.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnPhysicalDispatch.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' RefNo is trimmed Series, a dash and the trimmed number, so series S and number 12
            ' give "S-12". INSERT...SELECT maps columns by position, so the unnamed
            ' 'TrnScrapReturn' literal lands in TableName and the Action alias is ignored.
            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'ScrapReturn' AS ModuleName, LTRIM(RTRIM(TrnScrapReturn.Series)) + '-' + LTRIM(RTRIM(TrnScrapReturn.ScrapReturnNo)) AS RefNo, TrnScrapReturn.CdOldEnt AS OldEntNo, TrnScrapReturn.EntNo, TrnScrapReturn.Host, MstAddUser.UserNm AS UserName, TrnScrapReturn.UserDt AS TransactionDate, TrnScrapReturn.IsEditDel AS Action,'TrnScrapReturn' FROM MstAddUser INNER JOIN TrnScrapReturn ON MstAddUser.CdUser = TrnScrapReturn.CdUser WHERE (TrnScrapReturn.UserDt >= Convert(DateTime,'" & fd & "', 106) and  TrnScrapReturn.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnScrapReturn.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnScrapReturn.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' STR right-justifies the number in ten characters and LTRIM strips the padding, so
            ' series A and number 7 give "A-7".
            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'Indent' AS ModuleName, TrnIndent.Series + '-' + LTRIM(STR(TrnIndent.CdIndNo)) AS RefNo, TrnIndent.CdOldEnt AS OldEntNo, TrnIndent.EntNo, TrnIndent.Host, MstAddUser.UserNm AS UserName, TrnIndent.UserDt AS TransactionDate, TrnIndent.IsEditDel AS Action,'TrnIndent' FROM  TrnIndent INNER JOIN  MstAddUser ON TrnIndent.CdUser = MstAddUser.CdUser where (TrnIndent.UserDt >= Convert(DateTime,'" & fd & "', 106) and TrnIndent.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnIndent.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnIndent.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' Reads TrnIndent a second time for the approval step. Host, user and date come from
            ' the App columns, and the user is joined on AppCdUser. Rows whose AppHost is NULL are
            ' skipped, and the date range is tested on UserDt, not AppUserDt.
            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'ApproveIndent' AS ModuleName, TrnIndent.Series + '-' + LTRIM(STR(TrnIndent.CdIndNo)) AS RefNo, TrnIndent.CdOldEnt AS OldEntNo, TrnIndent.EntNo, TrnIndent.AppHost AS Host, MstAddUser.UserNm AS UserName,TrnIndent.AppUserDt AS TransactionDate, TrnIndent.IsEditDel AS Action,'TrnIndent' FROM TrnIndent INNER JOIN MstAddUser ON TrnIndent.AppCdUser = MstAddUser.CdUser WHERE (TrnIndent.UserDt >= Convert(DateTime,'" & fd & "', 106) and TrnIndent.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) AND TrnIndent.AppHost IS NOT NULL"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' Fills the extra hostnm, appuserdt and apphost columns. Host is MstHost.id through an
            ' inner join on TrnPurchaseOrder.Host, so an order is only listed when its Host exists
            ' in MstHost. The approver's name and host name come through LEFT joins and stay NULL
            ' when absent.
            sql = " Insert Into Rpt_TransactionLog(ModuleName ,RefNo ,OldEntNo,EntNo,UserName,TransactionDate,TransactionType,TableName,Host,hostnm,appuserdt,apphost) " & _
                  "SELECT     'PurchaseOrder' AS ModuleName, TrnPurchaseOrder.Series + '-' + LTRIM(STR(TrnPurchaseOrder.CdPoNo)) AS RefNo,TrnPurchaseOrder.IsOldEnt AS OldEntNo," & _
                  " TrnPurchaseOrder.EntNo, MstAddUser.UserNm AS UserName, TrnPurchaseOrder.UserDt AS TransactionDate, " & _
                  " TrnPurchaseOrder.IsEditDel AS TransactionType,'TrnPurchaseOrder' as tablename, MstHost.id AS Host, MstAddUser_1.UserNm as hostnm, TrnPurchaseOrder.AppUserDt, " & _
                  "  MstHost_1.HostNm AS AppHost FROM  TrnPurchaseOrder INNER JOIN  MstAddUser ON TrnPurchaseOrder.CdUser = MstAddUser.CdUser INNER JOIN " & _
                  "    MstHost ON TrnPurchaseOrder.Host = MstHost.Id LEFT OUTER JOIN  MstHost MstHost_1 ON TrnPurchaseOrder.AppHost = MstHost_1.Id LEFT OUTER JOIN " & _
                  " MstAddUser MstAddUser_1 ON TrnPurchaseOrder.AppCdUser = MstAddUser_1.CdUser " & _
                  "WHERE (TrnPurchaseOrder.UserDt >= CONVERT(DateTime, '" & fd & "', 106)) AND (TrnPurchaseOrder.UserDt <= CONVERT(DateTime, '" & td & "', 106)) Or (TrnPurchaseOrder.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnPurchaseOrder.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' Adds one row for each order with ApproveStatus 'A' whose AppUserDt lies in the
            ' range. UserName and Host come from the approver joins (MstAddUser_1, MstHost_1), not
            ' from the creator.
            sql = " Insert Into Rpt_TransactionLog(ModuleName ,RefNo ,OldEntNo,EntNo,UserName,TransactionDate,TransactionType,TableName,Host,hostnm,appuserdt,apphost) " & _
                  "SELECT     'ApprovePurchaseOrder' AS ModuleName, TrnPurchaseOrder.Series + '-' + LTRIM(STR(TrnPurchaseOrder.CdPoNo)) AS RefNo,TrnPurchaseOrder.IsOldEnt AS OldEntNo," & _
                  " TrnPurchaseOrder.EntNo, MstAddUser_1.UserNm AS UserName, TrnPurchaseOrder.AppUserDt AS TransactionDate, " & _
                  " TrnPurchaseOrder.IsEditDel AS TransactionType,'TrnPurchaseOrder' as tablename, MstHost_1.id AS Host, MstAddUser_1.UserNm as hostnm, TrnPurchaseOrder.AppUserDt, " & _
                  "  MstHost_1.HostNm AS AppHost FROM  TrnPurchaseOrder INNER JOIN  MstAddUser ON TrnPurchaseOrder.CdUser = MstAddUser.CdUser INNER JOIN " & _
                  "    MstHost ON TrnPurchaseOrder.Host = MstHost.Id LEFT OUTER JOIN  MstHost MstHost_1 ON TrnPurchaseOrder.AppHost = MstHost_1.Id LEFT OUTER JOIN " & _
                  " MstAddUser MstAddUser_1 ON TrnPurchaseOrder.AppCdUser = MstAddUser_1.CdUser " & _
                  "WHERE (TrnPurchaseOrder.AppUserDt >= CONVERT(DateTime, '" & fd & "', 106)) AND (TrnPurchaseOrder.AppUserDt <= CONVERT(DateTime, '" & td & "', 106)) And TrnPurchaseOrder.ApproveStatus='A'"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' MIN rows follow the Indent pattern: series, dash and the trimmed number as RefNo,
            ' and CdOldEnt as OldEntNo.
            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'MIN' AS ModuleName, TrnMIN.Series + '-' + LTRIM(STR(TrnMIN.CdMINNo)) AS RefNo, TrnMIN.CdOldEnt AS OldEntNo, TrnMIN.EntNo, TrnMIN.Host, MstAddUser.UserNm AS UserName,TrnMIN.UserDt AS TransactionDate, TrnMIN.IsEditDel AS Action,'TrnMIN' FROM TrnMIN INNER JOIN MstAddUser ON TrnMIN.CdUser = MstAddUser.CdUser WHERE (TrnMIN.UserDt >=  Convert(DateTime,'" & fd & "', 106) and TrnMIN.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnMIN.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnMIN.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' Intimation and Inspection rows use UseDt as their creation date and IsOldEnt for
            ' OldEntNo, and build RefNo from IRSeries or ICSeries.
            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'Intimation' AS ModuleName, TrnIntimation.IRSeries + '-' + LTRIM(STR(TrnIntimation.CdIRNo)) AS RefNo, TrnIntimation.IsOldEnt AS OldEntNo, TrnIntimation.EntNo, TrnIntimation.Host, MstAddUser.UserNm AS UserName, TrnIntimation.UseDt AS TransactionDate, TrnIntimation.IsEditDel AS Action,'TrnIntimation' FROM TrnIntimation INNER JOIN MstAddUser ON TrnIntimation.CdUser = MstAddUser.CdUser WHERE (TrnIntimation.UseDt >= Convert(DateTime,'" & fd & "', 106) and TrnIntimation.UseDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnIntimation.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnIntimation.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'Inspection' AS ModuleName, TrnInspection.ICSeries + '-' + LTRIM(STR(TrnInspection.CdICNo)) AS RefNo, TrnInspection.IsOldEnt AS OldEntNo, TrnInspection.EntNo, TrnInspection.Host, MstAddUser.UserNm AS UserName, TrnInspection.UseDt AS TransactionDate, TrnInspection.IsEditDel AS Action,'TrnInspection' FROM TrnInspection INNER JOIN MstAddUser ON TrnInspection.CdUser = MstAddUser.CdUser WHERE (TrnInspection.UseDt >= Convert(DateTime,'" & fd & "', 106) and TrnInspection.UseDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnInspection.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnInspection.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' GRN, Issue, IssueReturn and GatePass rows all build RefNo from series and number,
            ' and test UserDt or DelUserDt against the range.
            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'GRN' AS ModuleName, TrnGRN.Series + '-' + LTRIM(STR(TrnGRN.CdGRNNo)) AS RefNo, TrnGRN.CdOldEnt AS OldEntNo, TrnGRN.EntNo, TrnGRN.Host, MstAddUser.UserNm AS UserName, TrnGRN.UserDt AS TransactionDate, TrnGRN.IsEditDel AS Action,'TrnGRN' FROM TrnGRN INNER JOIN MstAddUser ON TrnGRN.CdUser = MstAddUser.CdUser WHERE (TrnGRN.UserDt >= Convert(DateTime,'" & fd & "', 106) and TrnGRN.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnGRN.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnGRN.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'Issue' AS ModuleName, TrnIssue.Series + '-' + LTRIM(STR(TrnIssue.CdIssueNo)) AS RefNo, TrnIssue.CdOldEnt AS OldEntNo, TrnIssue.EntNo, TrnIssue.Host, MstAddUser.UserNm AS UserName, TrnIssue.UserDt AS TransactionDate, TrnIssue.IsEditDel AS Action,'TrnIssue' FROM TrnIssue INNER JOIN MstAddUser ON TrnIssue.CdUser = MstAddUser.CdUser WHERE (TrnIssue.UserDt >= Convert(DateTime,'" & fd & "', 106) and TrnIssue.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnIssue.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnIssue.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'IssueReturn' AS ModuleName, TrnReturn.Series + '-' + LTRIM(STR(TrnReturn.RetNo)) AS RefNo, TrnReturn.CdOldEnt AS OldEntNo, TrnReturn.EntNo, TrnReturn.Host, MstAddUser.UserNm AS UserName, TrnReturn.UserDt AS TransactionDate, TrnReturn.IsEditDel AS Action,'TrnReturn' FROM TrnReturn INNER JOIN MstAddUser ON TrnReturn.CdUser = MstAddUser.CdUser WHERE (TrnReturn.UserDt >= Convert(DateTime,'" & fd & "', 106) and TrnReturn.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnReturn.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnReturn.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'GatePass' AS ModuleName, TrnGPR.Series + '-' + LTRIM(STR(TrnGPR.GPNo)) AS RefNo, TrnGPR.CdOldEnt AS OldEntNo, TrnGPR.EntNo, TrnGPR.Host, MstAddUser.UserNm AS UserName, TrnGPR.Userdt AS TransactionDate, TrnGPR.IsEditDel AS Action,'TrnGPR' FROM TrnGPR INNER JOIN MstAddUser ON TrnGPR.CdUser = MstAddUser.CdUser WHERE (TrnGPR.Userdt >= Convert(DateTime,'" & fd & "', 106) and TrnGPR.Userdt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnGPR.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnGPR.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' PaymentReceipt rows get the fixed reference '0', since no document number is taken
            ' from TrnPayRec.
            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'PaymentReceipt' AS ModuleName,'0' as RefNo, TrnPayRec.CdOldEnt AS OldEntNo, TrnPayRec.Entno, TrnPayRec.Host, MstAddUser.UserNm AS UserName, TrnPayRec.UserDt AS TransactionDate, TrnPayRec.IsEditDel AS Action,'TrnPayRec' FROM TrnPayRec INNER JOIN MstAddUser ON TrnPayRec.CdUser = MstAddUser.CdUser WHERE (TrnPayRec.UserDt >= Convert(DateTime,'" & fd & "', 106) and TrnPayRec.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnPayRec.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnPayRec.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' EquipmentEntry rows build RefNo from Series and DocNo.
            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'EquipmentEntry' AS ModuleName, TrnEQP.Series + '-' + LTRIM(STR(TrnEQP.DocNo)) AS RefNo, TrnEQP.CdOldEnt AS OldEntNo, TrnEQP.EntNo, TrnEQP.Host, MstAddUser.UserNm AS UserName, TrnEQP.UserDt AS TransactionDate, TrnEQP.IsEditDel AS Action,'TrnEQP' FROM TrnEQP INNER JOIN MstAddUser ON TrnEQP.CdUser = MstAddUser.CdUser WHERE (TrnEQP.UserDt >= Convert(DateTime,'" & fd & "', 106) and TrnEQP.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnEQP.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnEQP.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' WO, Sale and Purchase rows take RefNo straight from the document number, set
            ' OldEntNo to 0, and read the host from a HostId column.
            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'WO' AS ModuleName, TrnWorkOrder.OrderNo AS RefNo, 0 AS OldEntNo, TrnWorkOrder.EntNo, TrnWorkOrder.HostId, MstAddUser.UserNm AS UserName, TrnWorkOrder.UserDt AS TransactionDate, TrnWorkOrder.IsEditDel AS Action,'TrnWorkOrder' FROM TrnWorkOrder INNER JOIN MstAddUser ON TrnWorkOrder.CdUser = MstAddUser.CdUser WHERE TrnWorkOrder.UserDt >= Convert(DateTime,'" & fd & "', 106) and (TrnWorkOrder.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnWorkOrder.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnWorkOrder.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'Sale' AS ModuleName, TrnSale.InvNo AS RefNo, 0 AS OldEntNo, TrnSale.EntNo, TrnSale.HostId, MstAddUser.UserNm AS UserName, TrnSale.UserDt AS TransactionDate, TrnSale.IsEditDel AS Action,'TrnSale' FROM TrnSale INNER JOIN MstAddUser ON TrnSale.CdUser = MstAddUser.CdUser WHERE (TrnSale.UserDt >= Convert(DateTime,'" & fd & "', 106) and TrnSale.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnSale.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnSale.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,TableName) SELECT 'Purchase' AS ModuleName, TrnPur.InvNo AS RefNo, 0 AS OldEntNo, TrnPur.EntNo, TrnPur.HostId, MstAddUser.UserNm AS UserName, TrnPur.UserDt AS TransactionDate, TrnPur.IsEditDel AS Action,'TrnPur' FROM TrnPur INNER JOIN MstAddUser ON TrnPur.CdUser = MstAddUser.CdUser WHERE (TrnPur.UserDt >= Convert(DateTime,'" & fd & "', 106) and TrnPur.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)) Or (TrnPur.DelUserDt >= Convert(DateTime,'" & fd & "', 106) and TrnPur.DelUserDt <= Convert(DateTime,'" & td & " 23:59:59', 106))"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' Update pass for rows typed E or D. Host, UserName and TransactionDate are replaced
            ' with DelHost, the name of DelCdUser, and DelUserDt from the source record with the
            ' same EntNo, limited by TableName to rows from that table. Created rows keep the
            ' values inserted above. The join to MstAddUser is inner, so a row whose DelCdUser
            ' matches no user keeps its inserted values.
            sql = " Update Rpt_TransactionLog Set Host=TrnBudget.DelHost, UserName=MstAddUser.UserNm, TransactionDate=TrnBudget.DelUserDt " & _
                  "FROM TrnBudget  JOIN " & _
                  " MstAddUser ON TrnBudget.DelCdUser = MstAddUser.CdUser INNER JOIN " & _
                  " Rpt_TransactionLog ON TrnBudget.EntNo = Rpt_TransactionLog.EntNo " & _
                  " WHERE Rpt_TransactionLog.TableName = 'TrnBudget' AND (Rpt_TransactionLog.TransactionType = 'E' OR Rpt_TransactionLog.TransactionType = 'D')"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' The same replacement repeats for each listed source table. Only the table name in
            ' the FROM, JOIN and TableName test changes.
            sql = " Update Rpt_TransactionLog Set Host=TrnDispatch.DelHost, UserName=MstAddUser.UserNm, TransactionDate=TrnDispatch.DelUserDt " & _
                  "FROM TrnDispatch  JOIN " & _
                  " MstAddUser ON TrnDispatch.DelCdUser = MstAddUser.CdUser INNER JOIN " & _
                  " Rpt_TransactionLog ON TrnDispatch.EntNo = Rpt_TransactionLog.EntNo " & _
                  " WHERE Rpt_TransactionLog.TableName = 'TrnDispatch' AND (Rpt_TransactionLog.TransactionType = 'E' OR Rpt_TransactionLog.TransactionType = 'D')"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = " Update Rpt_TransactionLog Set Host=TrnFGIInward.DelHost, UserName=MstAddUser.UserNm, TransactionDate=TrnFGIInward.DelUserDt " & _
                  "FROM TrnFGIInward  JOIN " & _
                  " MstAddUser ON TrnFGIInward.DelCdUser = MstAddUser.CdUser INNER JOIN " & _
                  " Rpt_TransactionLog ON TrnFGIInward.EntNo = Rpt_TransactionLog.EntNo " & _
                  " WHERE Rpt_TransactionLog.TableName = 'TrnFGIInward' AND (Rpt_TransactionLog.TransactionType = 'E' OR Rpt_TransactionLog.TransactionType = 'D')"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = " Update Rpt_TransactionLog Set Host=TrnGRNENC.DelHost, UserName=MstAddUser.UserNm, TransactionDate=TrnGRNENC.DelUserDt " & _
                  "FROM TrnGRNENC  JOIN " & _
                  " MstAddUser ON TrnGRNENC.DelCdUser = MstAddUser.CdUser INNER JOIN " & _
                  " Rpt_TransactionLog ON TrnGRNENC.EntNo = Rpt_TransactionLog.EntNo " & _
                  " WHERE Rpt_TransactionLog.TableName = 'TrnGRNENC' AND (Rpt_TransactionLog.TransactionType = 'E' OR Rpt_TransactionLog.TransactionType = 'D')"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = " Update Rpt_TransactionLog Set Host=TrnPhysicalDispatch.DelHost, UserName=MstAddUser.UserNm, TransactionDate=TrnPhysicalDispatch.DelUserDt " & _
                  "FROM TrnPhysicalDispatch  JOIN " & _
                  " MstAddUser ON TrnPhysicalDispatch.DelCdUser = MstAddUser.CdUser INNER JOIN " & _
                  " Rpt_TransactionLog ON TrnPhysicalDispatch.EntNo = Rpt_TransactionLog.EntNo " & _
                  " WHERE Rpt_TransactionLog.TableName = 'TrnPhysicalDispatch' AND (Rpt_TransactionLog.TransactionType = 'E' OR Rpt_TransactionLog.TransactionType = 'D')"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = " Update Rpt_TransactionLog Set Host=TrnScrapReturn.DelHost, UserName=MstAddUser.UserNm, TransactionDate=TrnScrapReturn.DelUserDt " & _
                  "FROM TrnScrapReturn  JOIN " & _
                  " MstAddUser ON TrnScrapReturn.DelCdUser = MstAddUser.CdUser INNER JOIN " & _
                  " Rpt_TransactionLog ON TrnScrapReturn.EntNo = Rpt_TransactionLog.EntNo " & _
                  " WHERE Rpt_TransactionLog.TableName = 'TrnScrapReturn' AND (Rpt_TransactionLog.TransactionType = 'E' OR Rpt_TransactionLog.TransactionType = 'D')"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' Indent rows are patched here through their TableName 'TrnIndent'.
            sql = " Update Rpt_TransactionLog Set Host=TrnIndent.DelHost, UserName=MstAddUser.UserNm, TransactionDate=TrnIndent.DelUserDt " & _
                  "FROM TrnIndent  JOIN " & _
                  " MstAddUser ON TrnIndent.DelCdUser = MstAddUser.CdUser INNER JOIN " & _
                  " Rpt_TransactionLog ON TrnIndent.EntNo = Rpt_TransactionLog.EntNo " & _
                  " WHERE Rpt_TransactionLog.TableName = 'TrnIndent' AND (Rpt_TransactionLog.TransactionType = 'E' OR Rpt_TransactionLog.TransactionType = 'D')"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            ' PurchaseOrder rows get the Del* values here as well. Their extra approval columns
            ' are left as inserted.
            sql = " Update Rpt_TransactionLog Set Host=TrnPurchaseOrder.DelHost, UserName=MstAddUser.UserNm, TransactionDate=TrnPurchaseOrder.DelUserDt " & _
                  "FROM TrnPurchaseOrder  JOIN " & _
                  " MstAddUser ON TrnPurchaseOrder.DelCdUser = MstAddUser.CdUser INNER JOIN " & _
                  " Rpt_TransactionLog ON TrnPurchaseOrder.EntNo = Rpt_TransactionLog.EntNo " & _
                  " WHERE Rpt_TransactionLog.TableName = 'TrnPurchaseOrder' AND (Rpt_TransactionLog.TransactionType = 'E' OR Rpt_TransactionLog.TransactionType = 'D')"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = " Update Rpt_TransactionLog Set Host=TrnMIN.DelHost, UserName=MstAddUser.UserNm, TransactionDate=TrnMIN.DelUserDt " & _
                  "FROM TrnMIN  JOIN " & _
                  " MstAddUser ON TrnMIN.DelCdUser = MstAddUser.CdUser INNER JOIN " & _
                  " Rpt_TransactionLog ON TrnMIN.EntNo = Rpt_TransactionLog.EntNo " & _
                  " WHERE Rpt_TransactionLog.TableName = 'TrnMIN' AND (Rpt_TransactionLog.TransactionType = 'E' OR Rpt_TransactionLog.TransactionType = 'D')"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = " Update Rpt_TransactionLog Set Host=TrnIntimation.DelHost, UserName=MstAddUser.UserNm, TransactionDate=TrnIntimation.DelUserDt " & _
                  "FROM TrnIntimation  JOIN " & _
                  " MstAddUser ON TrnIntimation.DelCdUser = MstAddUser.CdUser INNER JOIN " & _
                  " Rpt_TransactionLog ON TrnIntimation.EntNo = Rpt_TransactionLog.EntNo " & _
                  " WHERE Rpt_TransactionLog.TableName = 'TrnIntimation' AND (Rpt_TransactionLog.TransactionType = 'E' OR Rpt_TransactionLog.TransactionType = 'D')"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = " Update Rpt_TransactionLog Set Host=TrnInspection.DelHost, UserName=MstAddUser.UserNm, TransactionDate=TrnInspection.DelUserDt " & _
                  "FROM TrnInspection  JOIN " & _
                  " MstAddUser ON TrnInspection.DelCdUser = MstAddUser.CdUser INNER JOIN " & _
                  " Rpt_TransactionLog ON TrnInspection.EntNo = Rpt_TransactionLog.EntNo " & _
                  " WHERE Rpt_TransactionLog.TableName = 'TrnInspection' AND (Rpt_TransactionLog.TransactionType = 'E' OR Rpt_TransactionLog.TransactionType = 'D')"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = " Update Rpt_TransactionLog Set Host=TrnIssue.DelHost, UserName=MstAddUser.UserNm, TransactionDate=TrnIssue.DelUserDt " & _
                  "FROM TrnIssue  JOIN " & _
                  " MstAddUser ON TrnIssue.DelCdUser = MstAddUser.CdUser INNER JOIN " & _
                  " Rpt_TransactionLog ON TrnIssue.EntNo = Rpt_TransactionLog.EntNo " & _
                  " WHERE Rpt_TransactionLog.TableName = 'TrnIssue' AND (Rpt_TransactionLog.TransactionType = 'E' OR Rpt_TransactionLog.TransactionType = 'D')"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = " Update Rpt_TransactionLog Set Host=TrnReturn.DelHost, UserName=MstAddUser.UserNm, TransactionDate=TrnReturn.DelUserDt " & _
                  "FROM TrnReturn  JOIN " & _
                  " MstAddUser ON TrnReturn.DelCdUser = MstAddUser.CdUser INNER JOIN " & _
                  " Rpt_TransactionLog ON TrnReturn.EntNo = Rpt_TransactionLog.EntNo " & _
                  " WHERE Rpt_TransactionLog.TableName = 'TrnReturn' AND (Rpt_TransactionLog.TransactionType = 'E' OR Rpt_TransactionLog.TransactionType = 'D')"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = " Update Rpt_TransactionLog Set Host=TrnGPR.DelHost, UserName=MstAddUser.UserNm, TransactionDate=TrnGPR.DelUserDt " & _
                  "FROM TrnGPR  JOIN " & _
                  " MstAddUser ON TrnGPR.DelCdUser = MstAddUser.CdUser INNER JOIN " & _
                  " Rpt_TransactionLog ON TrnGPR.EntNo = Rpt_TransactionLog.EntNo " & _
                  " WHERE Rpt_TransactionLog.TableName = 'TrnGPR' AND (Rpt_TransactionLog.TransactionType = 'E' OR Rpt_TransactionLog.TransactionType = 'D')"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = " Update Rpt_TransactionLog Set Host=TrnPayRec.DelHost, UserName=MstAddUser.UserNm, TransactionDate=TrnPayRec.DelUserDt " & _
                  "FROM TrnPayRec  JOIN " & _
                  " MstAddUser ON TrnPayRec.DelCdUser = MstAddUser.CdUser INNER JOIN " & _
                  " Rpt_TransactionLog ON TrnPayRec.EntNo = Rpt_TransactionLog.EntNo " & _
                  " WHERE Rpt_TransactionLog.TableName = 'TrnPayRec' AND (Rpt_TransactionLog.TransactionType = 'E' OR Rpt_TransactionLog.TransactionType = 'D')"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = " Update Rpt_TransactionLog Set Host=TrnEQP.DelHost, UserName=MstAddUser.UserNm, TransactionDate=TrnEQP.DelUserDt " & _
                  "FROM TrnEQP  JOIN " & _
                  " MstAddUser ON TrnEQP.DelCdUser = MstAddUser.CdUser INNER JOIN " & _
                  " Rpt_TransactionLog ON TrnEQP.EntNo = Rpt_TransactionLog.EntNo " & _
                  " WHERE Rpt_TransactionLog.TableName = 'TrnEQP' AND (Rpt_TransactionLog.TransactionType = 'E' OR Rpt_TransactionLog.TransactionType = 'D')"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

            sql = " Update Rpt_TransactionLog Set Host=TrnPur.DelHost, UserName=MstAddUser.UserNm, TransactionDate=TrnPur.DelUserDt " & _
                  "FROM TrnPur  JOIN " & _
                  " MstAddUser ON TrnPur.DelCdUser = MstAddUser.CdUser INNER JOIN " & _
                  " Rpt_TransactionLog ON TrnPur.EntNo = Rpt_TransactionLog.EntNo " & _
                  " WHERE Rpt_TransactionLog.TableName = 'TrnPur' AND (Rpt_TransactionLog.TransactionType = 'E' OR Rpt_TransactionLog.TransactionType = 'D')"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

        ElseIf rbtMasterLog.Checked = True Then

            ' Master mode copies TrnLog rows whose UserDt lies in the range. Description goes into
            ' RefNo and TableName stays unset, so no per-table update applies.
            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType) SELECT TrnLog.ModuleName, TrnLog.Description, TrnLog.CdOldEnt,TrnLog.EntNo, TrnLog.Host, MstAddUser.UserNm , TrnLog.UserDt , TrnLog.IsEditDel FROM TrnLog INNER JOIN MstAddUser ON TrnLog.CdUser = MstAddUser.CdUser WHERE TrnLog.UserDt >= Convert(DateTime,'" & fd & "', 106) and TrnLog.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

        ElseIf rbtItemRate.Checked = True Then

            ' In item rate mode ModuleName holds the item name, RefNo the fixed text 'Item Rate',
            ' and TransactionDate the rate's ItDate, while the range is tested on UserDt.
            ' TransactionType takes the Approve code, and Rate1 and Rate2 take the minimum and
            ' maximum rates.
            sql = "Insert Into Rpt_TransactionLog(ModuleName,RefNo,OldEntNo,EntNo,Host,UserName,TransactionDate,TransactionType,Rate1,Rate2) SELECT  MstItm.ItemNme,'Item Rate', 0,TrnItemRate.EntNo, TrnItemRate.Host, MstAddUser.UserNm , TrnItemRate.ItDate , TrnItemRate.Approve,TrnItemRate.MinRate,TrnItemRate.MaxRate FROM TrnItemRate INNER JOIN MstAddUser ON TrnItemRate.CdUser = MstAddUser.CdUser INNER JOIN MstItm on MstItm.CdItem=TrnItemRate.CdItem WHERE TrnItemRate.UserDt >= Convert(DateTime,'" & fd & "', 106) and TrnItemRate.UserDt <= Convert(DateTime,'" & td & " 23:59:59', 106)"

            rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

        End If

        ' Runs in every mode. Hostnm is looked up in MstHost by converting the stored Host to int,
        ' and a host with no MstHost row gets NULL.
        sql = "Update Rpt_TransactionLog set Hostnm=(SELECT MstHost.HostNm FROM MstHost where convert(int,Rpt_TransactionLog.Host) = MstHost.id )"
        rs1.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

        ' The filters run against the patched rows. For edited or deleted transaction rows, the
        ' date, user and host being tested are therefore the Del* values. Rows come back in
        ' TransactionDate order.
        sql = "select * from Rpt_TransactionLog " & hfqry1 & " order by TransactionDate "
        rscmd.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

        ' When no row passes the filters, the report stops here, before the layout and the output
        ' are touched.
        If rscmd.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rscmd.Close()
            Exit Sub
        End If

        ' The layout rows for this report are deleted first, so the check below normally finds
        ' none and the layout is rebuilt for the current mode on every print.
        cn1.Execute("Delete From R_Set1 where ReportName='TranLog'")

        sql = "select * from R_Set1 where ReportName='TranLog'"
        ' cn is closed and opened again so the reader starts on a freshly opened connection. The
        ' radio handlers use the same connection.
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader()
        If dr.Read() = True Then
        Else
            If rbtTransactionLog.Checked = True Then

                ' Each Inst_RSet1 call names a Rpt_TransactionLog column and its heading and tags
                ' the row 'TranLog', the report name read back below.
                Inst_RSet1("ModuleName", "Module Name", 20, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("RefNo", "Ref No", 15, 2, "T", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("OldEntNo", "Old Ent No", 10, 1, "N", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("EntNo", "Ent No", 10, 1, "N", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("HostNm", "Host", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("UserName", "User Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("TransactionDate", "Transaction Date", 18, 1, "D", "L", 1, "DD-mm-yyyy HH:MM", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("TransactionType", "Action", 7, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                ' The three approval columns are added only when PurchaseOrder itself is the
                ' selected module. With "*All*" they are left out even though the PurchaseOrder
                ' rows carry the data.
                If cmbModuleName.SelectedItem = "PurchaseOrder" Then
                    Inst_RSet1("HostNm", "Host Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                    Inst_RSet1("AppUserDt", "User Date", 18, 1, "D", "L", 1, "DD-mm-yyyy HH:MM", "", "", "", "", "N", "", "", "TranLog", "N", "")
                    Inst_RSet1("AppHost", "APP_Host", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                End If

            ElseIf rbtMasterLog.Checked = True Then

                ' The master layout shows EntNo under the heading "Code" and widens RefNo to 50 to
                ' fit TrnLog descriptions.
                Inst_RSet1("ModuleName", "Module Name", 20, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("RefNo", "Ref No", 50, 2, "T", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("EntNo", "Code", 10, 1, "N", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("HostNm", "Host", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("UserName", "User Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("TransactionDate", "Transaction Date", 18, 1, "D", "L", 1, "DD-mm-yyyy HH:MM", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("TransactionType", "Action", 7, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")

            ElseIf rbtItemRate.Checked = True Then

                ' The item rate layout leads with the date and item name, and shows Rate1 and
                ' Rate2 as the minimum and maximum rates.
                Inst_RSet1("TransactionDate", "Transaction Date", 20, 1, "D", "L", 1, "DD-mm-yyyy HH:MM", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("ModuleName", "Item Name", 50, 2, "T", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("Rate1", "Minimum Rate", 11, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("Rate2", "Maxmum Rate", 11, 4, "T", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("EntNo", "Ent No", 10, 5, "N", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("HostNm", "Host", 15, 6, "T", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("UserName", "User Name", 15, 7, "T", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")
                Inst_RSet1("TransactionType", "Action", 7, 8, "T", "L", 1, "", "", "", "", "", "N", "", "", "TranLog", "N", "")

            End If

        End If

        ' The layout is read back ordered by AutoNo and given to Set_Repot_Format before any
        ' export.
        sql = "select * from R_Set1 where ReportName='TranLog' order By AutoNo"
        rs.Open(sql, cn1, adOpenKeyset, adLockReadOnly)

        If rs.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            rscmp.Close()
            Exit Sub
        End If

        ks002Lib.Set_Repot_Format(rs)

        ' ServerDate() is called again so that the timestamp put in t3 reflects the time of
        ' printing rather than the time the form loaded.
        iERepoFileName = "C:\temp1\2.html"
        ServerDate()

        ' WIN writes the HTML file and opens FrmBrowser with PL set to "L". DOS writes a text file
        ' and starts an external program on it, and EXCEL exports directly. Any other ComboBox1
        ' text produces no output, even though the scratch and layout tables have already been
        ' rebuilt.
        If ComboBox1.Text = "WIN" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.HTML_Export(rscmd, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
            FrmBrowser.PL = "L"
            FrmBrowser.Show()

        ElseIf ComboBox1.Text = "DOS" Then

            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Text_Rpt(rscmd, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            ' The argument string passes the text file path followed by commas and a trailing 0 in
            ' a single argument.
            Process.Start("C:\Temp1\dpnt.exe", "C:\temp1\2.txt,,,0")

        ElseIf ComboBox1.Text = "EXCEL" Then

            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Excel_Export(rscmd, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)

        End If

    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click

        ' Closes the form. The scratch table and layout rows stay in the database until the next
        ' print replaces them.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Saves every change of the output format. An emptied box is saved as "WIN", which matches the
    ''' load logic that treats empty as WIN.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "TL_RPT_Type", "TL RPT Type", "WIN")
        Else
            INIWrite(sPath, "TL_RPT_Type", "TL RPT Type", ComboBox1.Text)
        End If
    End Sub

    Private Sub Frm_TransactionLogReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The form and panel paint handlers hand the repainting to shared helpers, passing the
        ' control to draw.
        FormRePaint(Me)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub cmbModuleName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbModuleName.KeyPress
        ' ChrW(13) is the Enter key. Together the key handlers move focus along the chain module
        ' combo, user lookup, host lookup, action combo, print button.
        If e.KeyChar = ChrW(13) Then
            gridtxtUser.TextBox1.Focus()
        End If
    End Sub

    Private Sub gridtxtHost_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtHost.TKeyPress
        If e.KeyChar = ChrW(13) Then
            cmbAction.Focus()
        End If
    End Sub

    Private Sub gridtxtUser_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtUser.TKeyPress
        If e.KeyChar = ChrW(13) Then
            gridtxtHost.TextBox1.Focus()
        End If
    End Sub

    Private Sub cmbAction_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbAction.KeyPress
        If e.KeyChar = ChrW(13) Then
            btnprint1.Focus()
        End If
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    ''' <summary>
    ''' Rebuilds the module list with "*All*" and the 22 fixed ModuleName values used by the
    ''' transaction-mode inserts. A name added here must match the literal in its INSERT, because
    ''' the print filter compares the text exactly.
    ''' </summary>
    Private Sub rbtTransactionLog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtTransactionLog.CheckedChanged
        If rbtTransactionLog.Checked = True Then
            cmbModuleName.Items.Clear()
            cmbModuleName.Items.Add("*All*")
            cmbModuleName.Items.Add("Budget")
            cmbModuleName.Items.Add("Dispatch")
            cmbModuleName.Items.Add("FGIInward")
            cmbModuleName.Items.Add("GRN Encloser")
            cmbModuleName.Items.Add("PhysicalDispatch")
            cmbModuleName.Items.Add("ScrapReturn")
            cmbModuleName.Items.Add("Indent")
            cmbModuleName.Items.Add("ApproveIndent")
            cmbModuleName.Items.Add("PurchaseOrder")
            cmbModuleName.Items.Add("ApprovePurchaseOrder")
            cmbModuleName.Items.Add("MIN")

            cmbModuleName.Items.Add("Intimation")
            cmbModuleName.Items.Add("Inspection")
            cmbModuleName.Items.Add("GRN")
            cmbModuleName.Items.Add("Issue")
            cmbModuleName.Items.Add("IssueReturn")
            cmbModuleName.Items.Add("GatePass")
            cmbModuleName.Items.Add("PaymentReceipt")
            cmbModuleName.Items.Add("EquipmentEntry")
            cmbModuleName.Items.Add("WO")
            cmbModuleName.Items.Add("Sale")
            cmbModuleName.Items.Add("Purchase")
        End If
        ' Runs even when this radio is being unchecked, resetting whatever list is present to its
        ' first entry.
        cmbModuleName.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Master mode lists the distinct ModuleName values currently present in TrnLog, so the list
    ''' follows the data instead of a fixed set.
    ''' </summary>
    Private Sub rbtMasterLog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtMasterLog.CheckedChanged
        If rbtMasterLog.Checked = True Then
            sql = "Select Distinct ModuleName From TrnLog Order By ModuleName"
            cmd = New SqlCommand(sql, cn)
            ' The connection is closed and reopened before the reader runs, and closed again after
            ' the loop, which also ends the reader.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            cmbModuleName.Items.Clear()
            cmbModuleName.Items.Add("*All*")
            While dr.Read()
                cmbModuleName.Items.Add(dr("ModuleName"))
            End While
            ' "*All*" was added first and sorts to the top, so index 0 selects it.
            cmbModuleName.SelectedIndex = 0
            cn.Close()
        End If
    End Sub

    Private Sub rbtItemRate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtItemRate.CheckedChanged
        ' Runs whenever item rate is checked or unchecked, so the action list is rebuilt both
        ' ways. Item rate gets the Approved, Pending and Cleared captions, and the other modes get
        ' Deleted, Created and Edited, matching the code mapping in the print handler.
        cmbAction.Items.Clear()
        cmbAction.Items.Add("*All*")
        If rbtItemRate.Checked = True Then
            cmbAction.Items.Add("Approved")
            cmbAction.Items.Add("Pending")
            cmbAction.Items.Add("Cleared")
        Else
            cmbAction.Items.Add("Deleted")
            cmbAction.Items.Add("Created")
            cmbAction.Items.Add("Edited")
        End If
        If rbtItemRate.Checked = True Then
            ' In item rate mode the module list shows item names. Because DISTINCT covers both the
            ' name and ItDate, an item with rates on several dates appears once for each date.
            sql = "Select Distinct MstItm.ItemNme [ModuleName],TrnItemRate.ItDate From TrnItemRate,MstItm Where MstItm.CdItem=TrnItemRate.CdItem Order By TrnItemRate.ItDate"
            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            cmbModuleName.Items.Clear()
            cmbModuleName.Items.Add("*All*")
            While dr.Read()
                cmbModuleName.Items.Add(dr("ModuleName"))
            End While
            ' Selecting index 0 picks "*All*", so by default no item filter is applied when
            ' printing.
            cmbModuleName.SelectedIndex = 0
            cn.Close()
        End If
    End Sub

End Class
End Namespace
