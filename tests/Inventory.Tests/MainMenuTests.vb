Imports Inventory

''' <summary>MDIParent1's menu items whose handlers were joined, and its session timer.</summary>
<Collection("Inventory")>
Public Class MainMenuTests
    ReadOnly host As InventoryHost

    Public Sub New(host As InventoryHost)
        Me.host = host
    End Sub

    <Fact>
    Public Sub Joined_menu_items_open_their_screens_in_the_main_window()
        host.Exec("update MstProperty set ProValN=1 where ProForm='Work_Order' and ProNm='In-Menu'")
        Try
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       Dim items As New List(Of Tuple(Of ToolStripMenuItem, String)) From {
                           Tuple.Create(main.BillToBillReportToolStripMenuItem, "Frm_BilToBilReport"),
                           Tuple.Create(main.VatReportToolStripMenuItem, "frm_VatReports"),
                           Tuple.Create(main.MisMatchReportToolStripMenuItem, "Frm_MisMatchReport"),
                           Tuple.Create(main.LedgerListReportToolStripMenuItem, "Frm_LedgerListReport"),
                           Tuple.Create(main.BillToBillOpening, "Frm_BillToBillOpening"),
                           Tuple.Create(main.PurchaseSaleStatusToolStripMenuItem, "PurchaseSaleStatus"),
                           Tuple.Create(main.TermAndCondition, "Frm_TermAndConditionMaster"),
                           Tuple.Create(main.ChipsDiscountReportToolStripMenuItem, "Frm_ChipDiscountReport"),
                           Tuple.Create(main.SendSMSToolStripMenuItem, "Frm_SendSMS"),
                           Tuple.Create(main.SMSDetailToolStripMenuItem, "Frm_SMSDetail"),
                           Tuple.Create(main.TenderToolStripMenuItem, "Frm_NewWorkOrder"),
                           Tuple.Create(main.NewWorkOrderToolStripMenuItem1, "Frm_NewWorkOrder"),
                           Tuple.Create(main.WorkOrderClearenceToolStripMenuItem, "Frm_WorkOrderClearence"),
                           Tuple.Create(main.WorkOrderReportToolStripMenuItem1, "NewWorkOrderRpt"),
                           Tuple.Create(main.StockCalculationToolStripMenuItem, "Frm_StockProcedure"),
                           Tuple.Create(main.MultiReportToolStripMenuItem, "NEWRep")}
                       Dim failed As New List(Of String)
                       Dim current As String = ""
                       ' A screen whose Load fails fails the test.
                       Dim onError As Threading.ThreadExceptionEventHandler = Sub(s2, e2) failed.Add(current & ": " & e2.Exception.ToString())
                       AddHandler Application.ThreadException, onError
                       For Each t In items
                           current = t.Item2
                           Try
                               Dim said = Messages(Sub() t.Item1.PerformClick())
                               Dim opened = main.MdiChildren.FirstOrDefault(Function(f) f.GetType().Name = t.Item2)
                               If opened Is Nothing OrElse Not opened.Visible Then
                                   failed.Add(t.Item2 & " not shown " & String.Join(" | ", said))
                               Else
                                   opened.Close()
                               End If
                           Catch ex As Exception
                               failed.Add(t.Item2 & ": " & ex.ToString())
                           End Try
                       Next
                       RemoveHandler Application.ThreadException, onError
                       LogOff(main)
                       Assert.True(failed.Count = 0, String.Join(vbLf, failed))
                   End Sub)
        Finally
            host.Exec("update MstProperty set ProValN=0 where ProForm='Work_Order' and ProNm='In-Menu'")
        End Try
    End Sub

    <Fact>
    Public Sub Timer2_keeps_the_session_in_OnlineUser_which_Log_Off_removes()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim guid As String = iGuid
                   Assert.True(WaitFor(Function() CInt(host.Scalar("select count(*) from master.dbo.OnlineUser where guid=@p0", guid)) = 1, 10), "no OnlineUser row")
                   LogOff(main)
                   Assert.Equal(0, CInt(host.Scalar("select count(*) from master.dbo.OnlineUser where guid=@p0", guid)))
               End Sub)
    End Sub

    <Fact>
    Public Sub Tender_does_not_open_the_work_order_screen_for_a_user_without_its_right()
        ' The clerk may open the purchase/sale status screen only, so the company is listed at login.
        AdminTests.AsClerk(host, 9601, 721, True,
                           Sub(main)
                               Messages(Sub() main.TenderToolStripMenuItem.PerformClick())
                               Assert.Empty(main.MdiChildren.OfType(Of Frm_NewWorkOrder)().Where(Function(f) f.Visible))
                               LogOff(main)
                           End Sub)
    End Sub
End Class
