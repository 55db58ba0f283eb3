' Handles the main MDI window's report, accounting and utility menu clicks, the session cleanup
' when the window closes, and a running minute count in the title bar. Most menu handlers follow
' one sequence: attach the target form to this window as its MDI parent, ask Get_Right for the
' current user's rights on the clicked menu item's Tag within the current branch, and show the
' form only when URights.Fshow is nonzero. URights, UserCode, branch, sql, MenuItm and the
' connections are shared state that these handlers read and overwrite rather than pass between
' themselves. Log off and window close both delete the session rows keyed by iGuid and the user
' name. The logoff flag decides whether closing ends the program or returns to the login screen.
Imports Microsoft.Win32
Imports System.Environment
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6


Namespace Inventory
Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Template for the permission-gated handlers below. Each one differs only in the form it opens
    ''' and in the menu item whose Tag selects the right to check.
    ''' </summary>
    Private Sub EquipmentRawMaterialRequirementReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EquipmentRawMaterialRequirementReportToolStripMenuItem.Click
        ' MdiParent is assigned before the rights check, so a refused user still gets the form
        ' parented to this window; it is just never shown.
        Frm_EquipmentRawMaterialRequirementReport.MdiParent = Me
        ' Get_Right fills the shared URights for this user, this item's Tag and the current
        ' branch, and every handler here passes 1 as the fourth argument. Because URights is
        ' shared, it only reflects the most recent call.
        Get_Right(UserCode, EquipmentRawMaterialRequirementReportToolStripMenuItem.Tag, branch, 1, URights)
        ' An Fshow of 0 means the user may not open this screen, and the handler returns without
        ' showing any message.
        If URights.Fshow = 0 Then Exit Sub
        Frm_EquipmentRawMaterialRequirementReport.Show()
    End Sub
    Private Sub IssueReturnReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IssueReturnReportToolStripMenuItem.Click
        Frm_IssueReturnReport.MdiParent = Me
        Get_Right(UserCode, IssueReturnReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_IssueReturnReport.Show()
    End Sub
    Private Sub GatePassReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GatePassReportToolStripMenuItem.Click
        Frm_GatePassReport.MdiParent = Me
        Get_Right(UserCode, GatePassReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_GatePassReport.Show()
    End Sub
    Private Sub PhysicalDispatchReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhysicalDispatchReportToolStripMenuItem.Click
        Frm_PhysicalDispatchReport.MdiParent = Me
        Get_Right(UserCode, PhysicalDispatchReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_PhysicalDispatchReport.Show()
    End Sub
    Private Sub EquipmentScrapReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EquipmentScrapReportToolStripMenuItem.Click
        Frm_EQPScrapReport.MdiParent = Me
        Get_Right(UserCode, EquipmentScrapReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_EQPScrapReport.Show()
    End Sub
    ''' <summary>
    ''' User administration screens go through the same Tag-based check as the reports, so access to
    ''' them is granted per menu item and not by the administrator flag.
    ''' </summary>
    Private Sub AddNewUserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewUserToolStripMenuItem.Click
        Frm_AddUser.MdiParent = Me
        Get_Right(UserCode, AddNewUserToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_AddUser.Show()
    End Sub
    Private Sub ChangePasswordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangePasswordToolStripMenuItem.Click
        Frm_ChangePassword.MdiParent = Me
        Get_Right(UserCode, ChangePasswordToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_ChangePassword.Show()
    End Sub
    Private Sub UserToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserToolStripMenuItem1.Click
        ' User rights maintenance is gated only by ADminlog and never calls Get_Right, so rights
        ' stored for this menu item have no effect here.
        If ADminlog = True Then
            Frm_UserRights.MdiParent = Me
            Frm_UserRights.Show()
        End If
    End Sub
    Private Sub CalculatorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalculatorToolStripMenuItem.Click
        ' Shell starts the system calculator as a separate process, minimized with focus, and
        ' returns its process ID without waiting for the calculator to finish.
        Dim X = Shell("calc.exe", AppWinStyle.MinimizedFocus)
    End Sub
    ''' <summary>
    ''' Runs whenever this window closes, including the Me.Close issued by log off, so this session
    ''' cleanup happens on both paths.
    ''' </summary>
    Private Sub MDIParent1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Stamps the logout time on this session's login record. Doubling single quotes stops a
        ' value such as ab'c from ending the SQL literal early, because it is sent as ab''c.
        sql = "UPDATE SMS001.DBO.LOGFILE SET LogOutTime=GETDATE() WHERE GUID='" & Replace(iGuid, "'", "''") & "'" & vbCrLf
        sql = sql & "delete from master.dbo.onlineuser where guid='" & Replace(iGuid, "'", "''") & "'"
        ' The vbCrLf separators let all three statements go to the server as one batch in a single
        ' commexe call. host_name() is evaluated by SQL Server, so only this user's temp log rows
        ' from this workstation are removed.
        sql = sql & vbCrLf & "delete from tempdb.dbo.TempLog1 where username='" & Replace(UserNm, "'", "''") & "' and hostname = host_name() "
        commexe(sql, "")

        ' logoff is 0 for a plain close, so the login form is closed and End stops the whole
        ' process. The log off handler sets logoff to 1 first, so the program keeps running and
        ' the login screen can be reused.
        If logoff = 0 Then
            Frm_Login.Close()
            End
        End If
    End Sub

    ''' <summary>
    ''' Backup opens with neither a Get_Right nor an ADminlog check.
    ''' </summary>
    Private Sub BackUpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackUpToolStripMenuItem.Click
        Frm_BackUp.MdiParent = Me
        Frm_BackUp.Show()
    End Sub
    Private Sub LogOffToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffToolStripMenuItem.Click
        ' Removes the online-user row directly through cn1. Me.Close below then fires FormClosed,
        ' which sends its own cleanup batch and logout stamp through commexe.
        cn1.Execute("delete from master.dbo.onlineuser where guid='" & Replace(iGuid, "'", "''") & "'")

        sql = "delete from tempdb.dbo.TempLog1 where username='" & Replace(UserNm, "'", "''") & "' and hostname = host_name() "
        cn1.Execute(sql)
        ' Set before Me.Close so that FormClosed skips End and the application stays alive.
        logoff = 1
        ' cn1 is closed before the window closes. The FormClosed batch goes through commexe, not
        ' cn1.
        cn1.Close()
        Me.Close()
        ' Within this file, only this handler and the reset below change logoff, so after the
        ' assignment above, the Else path is the one expected.
        If logoff = 0 Then
            Frm_Login.Close()
            End
        Else
            ' Reset to 0 so that closing the next session's main window exits the program in the
            ' normal way.
            logoff = 0
            ' Puts the login form back into its credentials layout: Panel3 hidden, Panel1 and
            ' Panel2 shown, and focus in the user ID box ready for the next sign-in.
            Frm_Login.Panel3.Visible = False
            Frm_Login.Panel1.Visible = True
            Frm_Login.Panel2.Visible = True
            Frm_Login.Show()
            Frm_Login.txtuserid.Focus()

        End If
    End Sub

    Private Sub ICReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ICReportToolStripMenuItem.Click
        Frm_ICReport.MdiParent = Me
        Get_Right(UserCode, ICReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_ICReport.Show()
    End Sub
    Private Sub FINISHGOODSINWARDREPORTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FINISHGOODSINWARDREPORTToolStripMenuItem.Click
        Frm_FinishGoodsInwardEntryReport.MdiParent = Me
        Get_Right(UserCode, FINISHGOODSINWARDREPORTToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_FinishGoodsInwardEntryReport.Show()
    End Sub

    ''' <summary>
    ''' The menu item names here do not match the form names, so the Handles clause is the reliable
    ''' link between an entry and the screen it opens.
    ''' </summary>
    Private Sub ToolStripRowMaterialStat_Click(sender As Object, e As EventArgs) Handles ToolStripRowMaterialStat.Click
        Frm_RowMaterialStatment.MdiParent = Me
        Get_Right(UserCode, ToolStripRowMaterialStat.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_RowMaterialStatment.Show()
    End Sub

    Private Sub ToolStripItemStSumm_Click(sender As Object, e As EventArgs) Handles ToolStripItemStSumm.Click
        Frm_StockWiseItemSummary.MdiParent = Me
        Get_Right(UserCode, ToolStripItemStSumm.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_StockWiseItemSummary.Show()
    End Sub

    ''' <summary>
    ''' ToolStripMenuItem9 is the entry that opens Frm_GPClearance.
    ''' </summary>
    Private Sub ToolStripMenuItem9_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem9.Click
        Frm_GPClearance.MdiParent = Me
        Get_Right(UserCode, ToolStripMenuItem9.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_GPClearance.Show()

    End Sub

    Private Sub BudgetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BudgetToolStripMenuItem.Click
        Frm_Budget.MdiParent = Me
        Get_Right(UserCode, BudgetToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_Budget.Show()
    End Sub

    Private Sub AccountLedgerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AccountLedgerToolStripMenuItem.Click
        Frm_AccountReport.MdiParent = Me
        Get_Right(UserCode, AccountLedgerToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_AccountReport.Show()
    End Sub

    Private Sub TrialBalanceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TrialBalanceToolStripMenuItem.Click
        Frm_TrialBalance.MdiParent = Me
        Get_Right(UserCode, TrialBalanceToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_TrialBalance.Show()
    End Sub

    Private Sub PurchaseEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PurchaseEntryToolStripMenuItem.Click
        ' AccessibleDescription is cleared on every open from this menu, before the rights check,
        ' so a value set on Frm_Purchase by another caller does not carry into this opening.
        Frm_Purchase.AccessibleDescription = ""
        Frm_Purchase.MdiParent = Me
        Get_Right(UserCode, PurchaseEntryToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_Purchase.Show()
    End Sub

    Private Sub DataExportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DataExportToolStripMenuItem.Click
        Frm_DataExport.MdiParent = Me
        Get_Right(UserCode, DataExportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_DataExport.Show()
    End Sub

    Private Sub DataImportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DataImportToolStripMenuItem.Click
        Frm_DataImport.MdiParent = Me
        Get_Right(UserCode, DataImportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_DataImport.Show()
    End Sub

    ''' <summary>
    ''' Two menu entries open Frm_PaymentReceipt. Each checks the right under its own Tag, so a user
    ''' can be allowed through one entry and refused through the other.
    ''' </summary>
    Private Sub PaymentReceiptToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PaymentReceiptToolStripMenuItem.Click
        Frm_PaymentReceipt.MdiParent = Me
        Get_Right(UserCode, PaymentReceiptToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_PaymentReceipt.Show()
    End Sub

    Private Sub PaymentReceipToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PaymentReceipToolStripMenuItem.Click
        Frm_PaymentReceipt.MdiParent = Me
        Get_Right(UserCode, PaymentReceipToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_PaymentReceipt.Show()
    End Sub

    Private Sub TrdMfgPLAccountToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TrdMfgPLAccountToolStripMenuItem.Click
        Frm_TrdMfgPNL.MdiParent = Me
        Get_Right(UserCode, TrdMfgPLAccountToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_TrdMfgPNL.Show()
    End Sub

    Private Sub BankReconciliationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BankReconciliationToolStripMenuItem.Click
        Frm_BankReconciliation.MdiParent = Me
        Get_Right(UserCode, BankReconciliationToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_BankReconciliation.Show()
    End Sub

    ''' <summary>
    ''' Keeps the elapsed session minutes in the title bar. The server clock, not the client clock,
    ''' measures the gap from IniTime to now.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' DATEDIFF with n counts minute boundaries crossed. For example, an IniTime of 10:00:00
        ' and a server time of 10:45:30 give 45.
        sql = "SELECT DATEDIFF(n, convert(datetime,'" & Format(IniTime, "yyyy/MM/dd HH:mm:ss") & "'), getdate())"
        ' Closing first means Open always starts from a closed connection, whatever state another
        ' user of cn left it in.
        cn.Close()
        cn.Open()
        cmd.CommandText = sql
        cmd.Connection = cn
        ' ExecuteScalar returns the single minute count, which is stored in the shared MdiMin.
        MdiMin = cmd.ExecuteScalar
        ' MdiTit is the base caption. With 45 minutes, the title reads that caption followed by
        ' two spaces and [45].
        Me.Text = MdiTit & "  [" & MdiMin.ToString & "]"
        cn.Close()
        ' The interval is set to one minute on every tick, so only the first tick depends on the
        ' interval the timer started with.
        Timer1.Interval = 60000
    End Sub

    Private Sub ChipsDiscToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChipsDiscToolStripMenuItem.Click
        Frm_ChipsDisEntry.MdiParent = Me
        Get_Right(UserCode, ChipsDiscToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        ' The screen also needs the ISSUE/CHIPS_DISC property to be 1. With any other value the
        ' form stays hidden, even for a user who holds the show right, and again no message is
        ' given.
        If Get_Property("ISSUE", "CHIPS_DISC", "0") = 1 Then

            Frm_ChipsDisEntry.Show()
        End If
    End Sub

    Private Sub LoggedDetailsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoggedDetailsToolStripMenuItem.Click
        Frm_LoggedDetails.MdiParent = Me
        Get_Right(UserCode, LoggedDetailsToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_LoggedDetails.Show()
    End Sub

    Private Sub WorkOrderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WorkOrderToolStripMenuItem.Click
        Frm_WorkOrder.MdiParent = Me
        Get_Right(UserCode, WorkOrderToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_WorkOrder.Show()
    End Sub

    Private Sub SaleEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaleEntryToolStripMenuItem.Click
        Frm_SaleEntry.MdiParent = Me
        Get_Right(UserCode, SaleEntryToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_SaleEntry.Show()
    End Sub

    Private Sub WorkOrderReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WorkOrderReportToolStripMenuItem.Click
        Frm_WOReport.MdiParent = Me
        Get_Right(UserCode, WorkOrderReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_WOReport.Show()
    End Sub

    Private Sub SaleReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaleReportToolStripMenuItem.Click
        Frm_Salereport.MdiParent = Me
        Get_Right(UserCode, SaleReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_Salereport.Show()
    End Sub

    ''' <summary>
    ''' Year ending, like user rights, is gated only by ADminlog, with no Get_Right lookup.
    ''' </summary>
    Private Sub YearEnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles YearEnToolStripMenuItem.Click
        If ADminlog = True Then
            Frm_YearEndingProcess.MdiParent = Me
            Frm_YearEndingProcess.Show()
        End If
    End Sub

    Private Sub EquipmentStockReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EquipmentStockReportToolStripMenuItem.Click
        Frm_EquipmentStockReport.MdiParent = Me
        Get_Right(UserCode, EquipmentStockReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_EquipmentStockReport.Show()
    End Sub

    Private Sub ItemPreferedPartyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ItemPreferedPartyToolStripMenuItem.Click
        Frm_ItemPreferedPartyReport.MdiParent = Me
        Get_Right(UserCode, ItemPreferedPartyToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_ItemPreferedPartyReport.Show()
    End Sub

    Private Sub MinimumItemStockReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MinimumItemStockReportToolStripMenuItem.Click
        Frm_MinimumItemStockReport.MdiParent = Me
        Get_Right(UserCode, MinimumItemStockReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_MinimumItemStockReport.Show()
    End Sub

    Private Sub ReferenceSearchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReferenceSearchToolStripMenuItem.Click
        Frm_ReferenceSearch.MdiParent = Me
        Get_Right(UserCode, ReferenceSearchToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_ReferenceSearch.Show()
    End Sub

    Private Sub ItemStockReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ItemStockReportToolStripMenuItem.Click
        Frm_AccItemStockReport.MdiParent = Me
        Get_Right(UserCode, ItemStockReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_AccItemStockReport.Show()
    End Sub

    Private Sub EquipmentStockReportToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EquipmentStockReportToolStripMenuItem1.Click
        Frm_EquipMfgStockReport.MdiParent = Me
        Get_Right(UserCode, EquipmentStockReportToolStripMenuItem1.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_EquipMfgStockReport.Show()
    End Sub

    Private Sub POChangePartyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles POChangePartyToolStripMenuItem.Click
        Frm_POPartyChange.MdiParent = Me
        Get_Right(UserCode, POChangePartyToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_POPartyChange.Show()
    End Sub
 
    ''' <summary>
    ''' This handler is wired to ApproveAccountToolStripMenuItem. The rights key is read from the
    ''' clicked item itself, through sender.
    ''' </summary>
    Private Sub ApproveMasterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ApproveAccountToolStripMenuItem.Click
        frm103_LedgerMaster.MdiParent = Me
        ' MenuItm holds the clicked item in shared state before the form opens, and its Tag is the
        ' key that Get_Right checks.
        MenuItm = sender
        Get_Right(UserCode, MenuItm.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        frm103_LedgerMaster.Show()
    End Sub

    Private Sub ApproveItemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ApproveItemToolStripMenuItem.Click
        Frm106_Itemmaster.MdiParent = Me
        MenuItm = sender
        Get_Right(UserCode, MenuItm.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm106_Itemmaster.Show()
    End Sub

    ''' <summary>
    ''' Item rate also records the clicked item in MenuItm before the rights lookup, like the
    ''' approval handlers around it.
    ''' </summary>
    Private Sub ItemRateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ItemRateToolStripMenuItem.Click
        Frm_ItemRate.MdiParent = Me
        MenuItm = sender
        Get_Right(UserCode, MenuItm.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_ItemRate.Show()
    End Sub

    ''' <summary>
    ''' These are the same steps as the approve item handler and open the same Frm106_Itemmaster.
    ''' The only difference is which item lands in MenuItm, and therefore which Tag is checked.
    ''' </summary>
    Private Sub ApproveItemRateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ApproveItemRateToolStripMenuItem.Click
        Frm106_Itemmaster.MdiParent = Me
        MenuItm = sender
        Get_Right(UserCode, MenuItm.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm106_Itemmaster.Show()
    End Sub

    Private Sub PurchaseReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PurchaseReportToolStripMenuItem.Click
        Frm_Purchasereport.MdiParent = Me
        Get_Right(UserCode, PurchaseReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_Purchasereport.Show()
    End Sub

    Private Sub JournalVovcharToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles JournalVovcharToolStripMenuItem.Click
        Frm_J_voucher.MdiParent = Me
        Get_Right(UserCode, JournalVovcharToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_J_voucher.Show()
    End Sub

    Private Sub BalanceSheetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BalanceSheetToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Monthly target is gated by its own Tag like the reports, even though it opens an entry
    ''' screen.
    ''' </summary>
    Private Sub MonthlyTargetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MonthlyTargetToolStripMenuItem.Click
        Frm_target.MdiParent = Me
        Get_Right(UserCode, MonthlyTargetToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_target.Show()
    End Sub

    Private Sub ABCAnalysisReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ABCAnalysisReportToolStripMenuItem.Click
        Frm_StockItemClass.MdiParent = Me
        Get_Right(UserCode, ABCAnalysisReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_StockItemClass.Show()
    End Sub

    Private Sub GeneralPurchaseToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles GeneralPurchaseToolStripMenuItem.Click
        Frm_GeneralPurchaseEntry.MdiParent = Me
        Get_Right(UserCode, GeneralPurchaseToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_GeneralPurchaseEntry.Show()
    End Sub

    Private Sub BillToBillReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BillToBillReportToolStripMenuItem.Click
        Frm_BilToBilReport.MdiParent = Me
        Get_Right(UserCode, BillToBillReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_BilToBilReport.Show()
    End Sub

    Private Sub VatReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VatReportToolStripMenuItem.Click
        frm_VatReports.MdiParent = Me
        Get_Right(UserCode, VatReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        frm_VatReports.Show()
    End Sub

    ''' <summary>
    ''' The mismatch and ledger list reports use the same gate. A new entry added here should keep
    ''' the same order: set the MDI parent, call Get_Right, test Fshow, then Show.
    ''' </summary>
    Private Sub MisMatchReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MisMatchReportToolStripMenuItem.Click
        Frm_MisMatchReport.MdiParent = Me
        Get_Right(UserCode, MisMatchReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_MisMatchReport.Show()
    End Sub

    Private Sub LedgerListReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LedgerListReportToolStripMenuItem.Click
        Frm_LedgerListReport.MdiParent = Me
        Get_Right(UserCode, LedgerListReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_LedgerListReport.Show()
    End Sub
End Class
End Namespace
