' Opens the inventory application's master, transaction and report screens as MDI children of
' MDIParent1 when their menu items are clicked. Most handlers follow one pattern: attach the
' target form to this window, call Get_Right with the current UserCode, branch and the clicked
' menu item's Tag, then show the form only if the returned URights.Fshow is nonzero. URights is a
' single record outside these methods, so each click overwrites what the previous click left
' there. The property master is the exception: ADminlog gates it instead of Get_Right. The two
' indent menu items open the same Frm_Indent and differ only in the value they write to
' flagapproveindent.
Namespace Inventory
Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This is the template for the handlers below: set MdiParent, look up rights, then Show. The
    ''' MdiParent assignment comes before the check, so the form is parented to this window even
    ''' when the user is refused and nothing appears.
    ''' </summary>
    Private Sub GroupToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupToolStripMenuItem1.Click
        Frm101_Groupmaster.MdiParent = Me
        ' The menu item's Tag is the key Get_Right uses, so the Tag stored on each menu item
        ' decides which rights entry applies. A copied menu item that keeps the old Tag will be
        ' checked against the old screen's rights.
        Get_Right(UserCode, GroupToolStripMenuItem1.Tag, branch, 1, URights)
        ' Only a Fshow of exactly zero blocks the screen; any other value lets it open. Exit Sub
        ' leaves silently, so a refused user sees no message from this code.
        If URights.Fshow = 0 Then Exit Sub
        Frm101_Groupmaster.Show()
    End Sub

    ''' <summary>
    ''' The subgroup master follows the same flow. Its rights key comes from the named field, not
    ''' from sender, so the lookup stays tied to this one menu item even if more items are wired to
    ''' the handler.
    ''' </summary>
    Private Sub SubGroupToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubGroupToolStripMenuItem1.Click
        Frm102_Subgroup.MdiParent = Me
        Get_Right(UserCode, SubGroupToolStripMenuItem1.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm102_Subgroup.Show()
    End Sub

    ''' <summary>
    ''' The ledger master is one of two handlers here that take the rights key from sender instead
    ''' of from a named menu item.
    ''' </summary>
    Private Sub AccountToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AccountToolStripMenuItem.Click
        frm103_LedgerMaster.MdiParent = Me
        ' CType throws InvalidCastException if sender is not a ToolStripMenuItem. The Handles
        ' clause ties this method only to AccountToolStripMenuItem, so the cast holds. MenuItm is
        ' not declared in this method, so the clicked item stays stored in it after the handler
        ' returns.
        MenuItm = CType(sender, ToolStripMenuItem)
        Get_Right(UserCode, MenuItm.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        frm103_LedgerMaster.Show()
    End Sub

    Private Sub GeneralToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeneralToolStripMenuItem1.Click
        frm104_GeneralMaster.MdiParent = Me
        Get_Right(UserCode, GeneralToolStripMenuItem1.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        frm104_GeneralMaster.Show()
    End Sub


    ''' <summary>
    ''' If this check fails, URights still holds the tax master's result, and any later code that
    ''' reads URights before the next Get_Right call sees that value.
    ''' </summary>
    Private Sub TaxToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TaxToolStripMenuItem1.Click
        Frm105_TaxMater.MdiParent = Me
        Get_Right(UserCode, TaxToolStripMenuItem1.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm105_TaxMater.Show()
    End Sub

    ''' <summary>
    ''' The item master also reads the key from sender. If further menu items are added to this
    ''' Handles clause, the rights check follows whichever item was clicked, while the same
    ''' Frm106_Itemmaster is always opened.
    ''' </summary>
    Private Sub ItemToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItemToolStripMenuItem1.Click
        Frm106_Itemmaster.MdiParent = Me
        ' This overwrites MenuItm, replacing whatever item an earlier sender-based handler stored
        ' there.
        MenuItm = CType(sender, ToolStripMenuItem)
        Get_Right(UserCode, MenuItm.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm106_Itemmaster.Show()
    End Sub

    Private Sub CompanyToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyToolStripMenuItem1.Click
        Frm107_CompanyMaster.MdiParent = Me
        Get_Right(UserCode, CompanyToolStripMenuItem1.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm107_CompanyMaster.Show()
    End Sub


    Private Sub EmpoyeeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmpoyeeToolStripMenuItem.Click
        Frm108_EmpMaster.MdiParent = Me
        Get_Right(UserCode, EmpoyeeToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm108_EmpMaster.Show()
    End Sub

    ''' <summary>
    ''' ToolStripMenuItem3 opens the manufacturing equipment master. The generic control name gives
    ''' no hint, so the form reference is the guide when rearranging the menu.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Frm109_ManufacturingEquipment.MdiParent = Me
        Get_Right(UserCode, ToolStripMenuItem3.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm109_ManufacturingEquipment.Show()
    End Sub

    Private Sub ManufacturingMachineToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManufacturingMachineToolStripMenuItem1.Click
        Frm110_ManufacturingMachine.MdiParent = Me
        Get_Right(UserCode, ManufacturingMachineToolStripMenuItem1.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm110_ManufacturingMachine.Show()
    End Sub

    ''' <summary>
    ''' The property master never calls Get_Right. Only ADminlog decides, so a per-user rights entry
    ''' keyed on this item's Tag has no effect on this screen.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' When ADminlog is False the click does nothing at all, including the MdiParent
        ' assignment, unlike the rights-gated handlers where parenting happens before the check.
        If ADminlog = True Then
            Frm111_PropertyMst.MdiParent = Me
            Frm111_PropertyMst.Show()
        End If


    End Sub

    ''' <summary>
    ''' ToolStripMenuItem5 opens the opening entry screen; it is gated like the masters above.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        Frm112_Opening.MdiParent = Me
        Get_Right(UserCode, ToolStripMenuItem5.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm112_Opening.Show()
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        Frm113_ProductGroupMaster.MdiParent = Me
        Get_Right(UserCode, ToolStripMenuItem8.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm113_ProductGroupMaster.Show()
    End Sub

    Private Sub FinishedGoodsItemToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinishedGoodsItemToolStripMenuItem9.Click
        Frm114_FinishedGoodsItemMaster.MdiParent = Me
        Get_Right(UserCode, FinishedGoodsItemToolStripMenuItem9.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm114_FinishedGoodsItemMaster.Show()
    End Sub

    Private Sub EquipmentMasterCalculationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EquipmentMasterCalculationToolStripMenuItem.Click
        Frm115_EquipmentMaster_Calculation.MdiParent = Me
        Get_Right(UserCode, EquipmentMasterCalculationToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm115_EquipmentMaster_Calculation.Show()
    End Sub

    ''' <summary>
    ''' Indent entry and indent approval open the same Frm_Indent. Each handler writes
    ''' flagapproveindent first, so the value left there reflects whichever of the two was clicked
    ''' most recently.
    ''' </summary>
    Private Sub IndentToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndentToolStripMenuItem1.Click
        ' The flag is set before the rights check, so it changes even when the user is then
        ' refused and the form is not shown.
        flagapproveindent = 0
        Frm_Indent.MdiParent = Me
        If flagapproveindent = 0 Then
            ' The rights key is IndentToolStripMenuItem1.Tag, separate from the approval item's
            ' Tag, so entry and approval can be granted independently although they open one form.
            Get_Right(UserCode, IndentToolStripMenuItem1.Tag, branch, 1, URights)
            If URights.Fshow = 0 Then Exit Sub
            Frm_Indent.Show()
        End If

    End Sub

    Private Sub ApproveIndentToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApproveIndentToolStripMenuItem1.Click
        ' Example: clicking Indent and then Approve Indent leaves flagapproveindent at 1, whether
        ' or not the second rights check passes.
        flagapproveindent = 1
        Frm_Indent.MdiParent = Me
        If flagapproveindent = 1 Then
            Get_Right(UserCode, ApproveIndentToolStripMenuItem1.Tag, branch, 1, URights)
            If URights.Fshow = 0 Then Exit Sub
            Frm_Indent.Show()
        End If


    End Sub

    ''' <summary>
    ''' The purchase-cycle screens start here: inquiry, purchase order, PO approval and PO
    ''' clearance. Each has its own menu Tag, so rights can be granted step by step.
    ''' </summary>
    Private Sub InquiryToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InquiryToolStripMenuItem1.Click
        Frm_Inquriryform.MdiParent = Me
        Get_Right(UserCode, InquiryToolStripMenuItem1.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_Inquriryform.Show()
    End Sub

    Private Sub PurchaseOrderToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PurchaseOrderToolStripMenuItem1.Click
        Frm_PurchaseOrder.MdiParent = Me
        Get_Right(UserCode, PurchaseOrderToolStripMenuItem1.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_PurchaseOrder.Show()
    End Sub

    ''' <summary>
    ''' PO approval is a separate form with its own rights key. Unlike indents, approving an order
    ''' does not reuse the order form through a shared flag.
    ''' </summary>
    Private Sub ApprovePOToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApprovePOToolStripMenuItem9.Click
        Frm_ApprovePO.MdiParent = Me
        Get_Right(UserCode, ApprovePOToolStripMenuItem9.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_ApprovePO.Show()
    End Sub

    Private Sub POCleranceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles POCleranceToolStripMenuItem.Click
        Frm_POClearance.MdiParent = Me
        Get_Right(UserCode, POCleranceToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_POClearance.Show()
    End Sub

    ''' <summary>
    ''' The receiving steps follow: material inward note, intimation, inspection clearance and GRN.
    ''' Each one is checked on its own, so holding one right does not imply the next.
    ''' </summary>
    Private Sub MaterialInwardNoteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaterialInwardNoteToolStripMenuItem.Click
        Frm_MIN.MdiParent = Me
        Get_Right(UserCode, MaterialInwardNoteToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_MIN.Show()
    End Sub

    Private Sub IntimationToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IntimationToolStripMenuItem1.Click
        Frm_IR.MdiParent = Me
        Get_Right(UserCode, IntimationToolStripMenuItem1.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_IR.Show()
    End Sub

    Private Sub InspectionClearanceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InspectionClearanceToolStripMenuItem.Click
        Frm_Inspection_Clearance.MdiParent = Me
        Get_Right(UserCode, InspectionClearanceToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_Inspection_Clearance.Show()
    End Sub


    Private Sub GRNToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GRNToolStripMenuItem1.Click
        Frm_GRN.MdiParent = Me
        Get_Right(UserCode, GRNToolStripMenuItem1.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_GRN.Show()
    End Sub

    ''' <summary>
    ''' Issue, issue return and gate-pass return are separate screens with separate keys, so a user
    ''' can be allowed to issue material without being allowed to take returns.
    ''' </summary>
    Private Sub IssueToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IssueToolStripMenuItem1.Click
        Frm_Issue.MdiParent = Me
        Get_Right(UserCode, IssueToolStripMenuItem1.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_Issue.Show()
    End Sub


    Private Sub IssueReturnToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IssueReturnToolStripMenuItem1.Click
        Frm_IssueReturn.MdiParent = Me
        Get_Right(UserCode, IssueReturnToolStripMenuItem1.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_IssueReturn.Show()
    End Sub

    Private Sub GetPassReturnToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetPassReturnToolStripMenuItem1.Click
        Frm_GetPassReturn.MdiParent = Me
        Get_Right(UserCode, GetPassReturnToolStripMenuItem1.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_GetPassReturn.Show()
    End Sub

    ''' <summary>
    ''' Month end passes through the same Fshow gate as ordinary entry screens. Nothing here asks
    ''' for confirmation or a different right before the form opens.
    ''' </summary>
    Private Sub MonthEndToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MonthEndToolStripMenuItem.Click
        Frm_MonthEnd.MdiParent = Me
        Get_Right(UserCode, MonthEndToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_MonthEnd.Show()
    End Sub

    ''' <summary>
    ''' The GRN enclosure screen is keyed separately from the GRN screen, so a user needs its own
    ''' rights entry even if they already have GRN rights.
    ''' </summary>
    Private Sub GRNEncloserToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GRNEncloserToolStripMenuItem1.Click
        Frm_Encloser.MdiParent = Me
        Get_Right(UserCode, GRNEncloserToolStripMenuItem1.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_Encloser.Show()
    End Sub

    Private Sub ScrapMaterialReturnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScrapMaterialReturnToolStripMenuItem.Click
        Frm_ScrapMaterialReturn.MdiParent = Me
        Get_Right(UserCode, ScrapMaterialReturnToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_ScrapMaterialReturn.Show()
    End Sub

    ''' <summary>
    ''' Equipment opening and finished-goods opening are separate opening screens, each with its own
    ''' rights entry, distinct from the general opening entry on ToolStripMenuItem5.
    ''' </summary>
    Private Sub EquipmentOpeningToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EquipmentOpeningToolStripMenuItem.Click
        Frm_EquipmentOpening.MdiParent = Me
        Get_Right(UserCode, EquipmentOpeningToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_EquipmentOpening.Show()
    End Sub

    Private Sub FinishGoodsOpeningToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinishGoodsOpeningToolStripMenuItem.Click
        Frm_FinishGoodsOpening.MdiParent = Me
        Get_Right(UserCode, FinishGoodsOpeningToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_FinishGoodsOpening.Show()
    End Sub

    ''' <summary>
    ''' ToolStripMenuItem4 opens manufacturing equipment entry. Together with machine entry and
    ''' parts entry below, it makes up three manufacturing entry screens with three rights keys.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Frm_ManufacturingEquipmentEntry.MdiParent = Me
        Get_Right(UserCode, ToolStripMenuItem4.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_ManufacturingEquipmentEntry.Show()
    End Sub

    Private Sub MachineEntryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachineEntryToolStripMenuItem.Click
        Frm_ManufacturingMachineEntry.MdiParent = Me
        Get_Right(UserCode, MachineEntryToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_ManufacturingMachineEntry.Show()
    End Sub

    Private Sub PartsEntryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartsEntryToolStripMenuItem.Click
        Frm_ManufacturingPartsEntry.MdiParent = Me
        Get_Right(UserCode, PartsEntryToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_ManufacturingPartsEntry.Show()
    End Sub

    ''' <summary>
    ''' Finished-goods manufacture and finished-goods inward entry are separate forms, so the right
    ''' to record manufacture does not carry over to inward entry.
    ''' </summary>
    Private Sub FinishGoodsManufactureToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinishGoodsManufactureToolStripMenuItem9.Click
        Frm_FinishGoodsManufactureEntry.MdiParent = Me
        Get_Right(UserCode, FinishGoodsManufactureToolStripMenuItem9.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_FinishGoodsManufactureEntry.Show()
    End Sub

    Private Sub FinishGoodsInwardEntryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinishGoodsInwardEntryToolStripMenuItem.Click
        Frm_FinishGoodsInwardEntry.MdiParent = Me
        Get_Right(UserCode, FinishGoodsInwardEntryToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_FinishGoodsInwardEntry.Show()
    End Sub

    ''' <summary>
    ''' Dispatch and physical dispatch of machines each have their own form and rights key.
    ''' </summary>
    Private Sub DispatchMachineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DispatchMachineToolStripMenuItem.Click
        Frm_DispatchMachine.MdiParent = Me
        Get_Right(UserCode, DispatchMachineToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_DispatchMachine.Show()
    End Sub

    Private Sub PhysicalDispatchMachineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhysicalDispatchMachineToolStripMenuItem.Click
        Frm_PhysicalDispatchMachine.MdiParent = Me
        Get_Right(UserCode, PhysicalDispatchMachineToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_PhysicalDispatchMachine.Show()
    End Sub

    ''' <summary>
    ''' The report menus start here. ToolStripMenuItem6 opens the indent report and
    ''' ToolStripMenuItem7 the PO report; their rights are separate from the matching entry screens.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Frm_IndentReport.MdiParent = Me
        Get_Right(UserCode, ToolStripMenuItem6.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_IndentReport.Show()
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Frm_POReport.MdiParent = Me
        Get_Right(UserCode, ToolStripMenuItem7.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_POReport.Show()
    End Sub

    Private Sub MINRepotToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MINRepotToolStripMenuItem.Click
        Frm_MINReport.MdiParent = Me
        Get_Right(UserCode, MINRepotToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_MINReport.Show()
    End Sub

    Private Sub GRNReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GRNReportToolStripMenuItem.Click
        Frm_GRNReport.MdiParent = Me
        Get_Right(UserCode, GRNReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_GRNReport.Show()
    End Sub

    Private Sub IssueReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IssueReportToolStripMenuItem.Click
        Frm_IssueReport.MdiParent = Me
        Get_Right(UserCode, IssueReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_IssueReport.Show()
    End Sub

    ''' <summary>
    ''' This opens the manufacturing-equipment issue report, a form distinct from the general issue
    ''' report above.
    ''' </summary>
    Private Sub ManufacturingEquipmentIssueReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManufacturingEquipmentIssueReportToolStripMenuItem.Click
        Frm_MEIssueReport.MdiParent = Me
        Get_Right(UserCode, ManufacturingEquipmentIssueReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_MEIssueReport.Show()
    End Sub

    Private Sub StockWiseItemReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StockWiseItemReportToolStripMenuItem.Click
        Frm_StockWiseItemReport.MdiParent = Me
        Get_Right(UserCode, StockWiseItemReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_StockWiseItemReport.Show()
    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so it runs only where AddHandler attaches it to an event.
    ''' </summary>
    Private Sub FinishGoodsStockReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Frm_EquipmentStockReport.MdiParent = Me
        ' The rights key is EquipmentStockReportToolStripMenuItem.Tag, and the form shown is
        ' Frm_EquipmentStockReport. The finished-goods stock report is opened by
        ' FinishGoodsItemStockToolStripMenuItem_Click further down.
        Get_Right(UserCode, EquipmentStockReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_EquipmentStockReport.Show()
    End Sub

    ''' <summary>
    ''' The transaction log report is gated by Fshow alone, like every other report here.
    ''' </summary>
    Private Sub TransactionLogReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransactionLogReportToolStripMenuItem.Click
        Frm_TransactionLogReport.MdiParent = Me
        Get_Right(UserCode, TransactionLogReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_TransactionLogReport.Show()

    End Sub

    ''' <summary>
    ''' The payment and receipt menu item opens Frm_AccountReport, so its rights entry is tied to
    ''' that menu item's Tag, not to the form's name.
    ''' </summary>
    Private Sub PaymentReceiptReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PaymentReceiptReportToolStripMenuItem.Click
        Frm_AccountReport.MdiParent = Me
        Get_Right(UserCode, PaymentReceiptReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_AccountReport.Show()
    End Sub

    ''' <summary>
    ''' The in-process report opens Frm_InProcess. The in-process equipment report near the end
    ''' opens a different form, Frm_InProcessEquipment, under its own key.
    ''' </summary>
    Private Sub MEINPROCESSREPORTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MEINPROCESSREPORTToolStripMenuItem.Click
        Frm_InProcess.MdiParent = Me
        Get_Right(UserCode, MEINPROCESSREPORTToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_InProcess.Show()

    End Sub

    Private Sub ITEMDETAILREPORTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ITEMDETAILREPORTToolStripMenuItem.Click
        Frm_ItemDetail.MdiParent = Me
        Get_Right(UserCode, ITEMDETAILREPORTToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_ItemDetail.Show()

    End Sub

    ''' <summary>
    ''' The finished-goods item stock menu item opens Frm_FinishedGoodsStockReport, keyed on this
    ''' menu item's Tag.
    ''' </summary>
    Private Sub FinishGoodsItemStockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinishGoodsItemStockToolStripMenuItem.Click
        Frm_FinishedGoodsStockReport.MdiParent = Me
        Get_Right(UserCode, FinishGoodsItemStockToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_FinishedGoodsStockReport.Show()
    End Sub


    ''' <summary>
    ''' The in-process equipment finished-goods report and the equipment finished-goods raw-material
    ''' report below are separate forms, each with its own rights entry.
    ''' </summary>
    Private Sub InProcessEquipmentFinishGoodsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InProcessEquipmentFinishGoodsToolStripMenuItem.Click
        Frm_InProcessEquipmentFinishGoodsReport.MdiParent = Me
        Get_Right(UserCode, InProcessEquipmentFinishGoodsToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_InProcessEquipmentFinishGoodsReport.Show()

    End Sub

    Private Sub EquipmentFinishGoodsRawMaterialReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EquipmentFinishGoodsRawMaterialReportToolStripMenuItem.Click
        Frm_EquipmentFinishGoodsRawMaterialReport.MdiParent = Me
        Get_Right(UserCode, EquipmentFinishGoodsRawMaterialReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_EquipmentFinishGoodsRawMaterialReport.Show()

    End Sub


    ''' <summary>
    ''' The in-process equipment report is the last handler and follows the same template: parent,
    ''' check Fshow, show.
    ''' </summary>
    Private Sub InProcessEquipmentReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InProcessEquipmentReportToolStripMenuItem.Click
        Frm_InProcessEquipment.MdiParent = Me
        Get_Right(UserCode, InProcessEquipmentReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_InProcessEquipment.Show()
    End Sub


End Class
End Namespace
