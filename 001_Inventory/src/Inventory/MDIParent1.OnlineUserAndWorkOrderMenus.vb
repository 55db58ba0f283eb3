' Opens MDI child forms from menu items after a per-user rights check, and tracks running sessions
' of the application in an OnlineUser table in the server's master database. Each menu handler
' attaches its form to this parent and asks Get_Right to fill URights for the user, branch and the
' item's Tag. It shows the form only when Fshow is nonzero, and the work order items also require
' a Work_Order property. Timer2 keeps this session's row alive by GUID and deletes stale rows for
' the app, while OnlineUser counts those rows to cap concurrent sessions. Both reuse the shared
' connections and the sql and cmd variables declared outside these methods.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every menu handler follows this order: MdiParent is set before the rights check, so the form
    ''' is attached even when the user is refused, and a zero Fshow simply skips Show with no
    ''' message.
    ''' </summary>
    Private Sub BillToBillOpening_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BillToBillOpening.Click
        Frm_BillToBillOpening.MdiParent = Me
        Get_Right(UserCode, BillToBillOpening.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_BillToBillOpening.Show()
    End Sub

    Private Sub PurchaseSaleStatusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PurchaseSaleStatusToolStripMenuItem.Click
        PurchaseSaleStatus.MdiParent = Me
        Get_Right(UserCode, PurchaseSaleStatusToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        PurchaseSaleStatus.Show()
    End Sub

    Private Sub TermAndCondition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TermAndCondition.Click
        Frm_TermAndConditionMaster.MdiParent = Me
        Get_Right(UserCode, TermAndCondition.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_TermAndConditionMaster.Show()
    End Sub

    Private Sub ChipsDiscountReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChipsDiscountReportToolStripMenuItem.Click
        Frm_ChipDiscountReport.MdiParent = Me
        Get_Right(UserCode, ChipsDiscountReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_ChipDiscountReport.Show()
    End Sub

    ''' <summary>
    ''' Caps concurrent sessions per application title. A count of 11 or more ends the process once
    ''' the message box is closed, while exactly 10 still lets the user in. The count only stays
    ''' accurate while every running copy refreshes its row through Timer2.
    ''' </summary>
    Private Sub OnlineUser()
        sql = "select count(auto) from master.dbo.OnlineUser where appname=@appname"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@appname", My.Application.Info.Title.ToString)
        ' Closing first and then opening leaves cn open whatever state an earlier call left it in.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If dr(0) > 10 Then
                If MsgBox("You cant acess the Application", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly) Then
                    End
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts as a heartbeat. Each tick first purges stale rows for this app, then inserts or
    ''' refreshes the row for this session's GUID.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim sql As String
        ' DATEDIFF counts minute boundaries crossed, so a row is dropped only once the difference
        ' reaches 2. For example, CurTime 10:00:59 against 10:02:00 gives 2 and is deleted after
        ' 61 seconds, whereas 10:00:00 against 10:01:59 gives 1 and is kept.
        sql = "delete from master.dbo.OnlineUser where appname=? AND DATEDIFF(n, curtime, getdate())>1"
        Dim adoCmd As New ADODB.Command
        adoCmd.ActiveConnection = cn1
        adoCmd.CommandText = sql
        ' This delete runs through ADODB on cn1 with a positional parameter. The upsert below uses
        ' SqlClient on cn with named parameters.
        adoCmd.Parameters.Append(adoCmd.CreateParameter("appname", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 255, If(AppName, "")))
        adoCmd.Execute()
        ' An insert stores the host name in UserName. A later tick for the same GUID overwrites it
        ' with the user name joined to iUser_Host and stamps CurTime, which keeps the row from
        ' being purged.
        sql = "IF NOT EXISTS(select GUID From master.dbo.OnlineUser where GUID=@guid)"
        sql = sql & " INSERT INTO master.dbo.OnlineUser (AppName, UserName, Userdate, usertime,CURTIME,guid,DBNAME) "
        sql = sql & " VALUES     (@appname,@hostname,GETDATE(),GETDATE(),GETDATE(),@guid,@dbname)"
        sql = sql & "    ELSE "
        sql = sql & " update master.dbo.OnlineUser set username=@username,CurTime=getdate() where GUID = @guid"
        cmd = New SqlCommand(sql, cn)
        ' Null values are sent as empty strings, so the statement never receives a null parameter
        ' for these fields.
        cmd.Parameters.AddWithValue("@guid", If(iGuid, ""))
        cmd.Parameters.AddWithValue("@appname", If(AppName, ""))
        cmd.Parameters.AddWithValue("@hostname", If(HostNm, ""))
        cmd.Parameters.AddWithValue("@dbname", If(DbName, ""))
        cmd.Parameters.AddWithValue("@username", UserNm & "-" & iUser_Host)
        cn.Close()
        cn.Open()
        cmd.ExecuteNonQuery()
        cn.Close()
        ' Resets the interval on every tick to 10 seconds, well inside the purge window, so a live
        ' session's CurTime stays fresh.
        Timer2.Interval = 10000

    End Sub

    Private Sub SendSMSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendSMSToolStripMenuItem.Click
        Frm_SendSMS.MdiParent = Me
        Get_Right(UserCode, SendSMSToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_SendSMS.Show()

    End Sub

    Private Sub SMSDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMSDetailToolStripMenuItem.Click
        Frm_SMSDetail.MdiParent = Me
        Get_Right(UserCode, SMSDetailToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_SMSDetail.Show()
    End Sub

    ''' <summary>
    ''' Checks the right attached to the New Work Order item's Tag rather than its own, and unlike
    ''' that item it does not require the Work_Order property.
    ''' </summary>
    Private Sub TenderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TenderToolStripMenuItem.Click
        Frm_NewWorkOrder.MdiParent = Me
        Get_Right(UserCode, NewWorkOrderToolStripMenuItem1.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_NewWorkOrder.Show()
    End Sub

    Private Sub NewWorkOrderToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewWorkOrderToolStripMenuItem1.Click

        Frm_NewWorkOrder.MdiParent = Me
        Get_Right(UserCode, NewWorkOrderToolStripMenuItem1.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub

        ' The form opens only when the In-Menu/Work_Order property equals 1. Otherwise the click
        ' does nothing visible, even for a user who has the right.
        If Get_Property("In-Menu", "Work_Order", "0") = 1 Then
            Frm_NewWorkOrder.Show()
        End If
    End Sub

    Private Sub WorkOrderClearenceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WorkOrderClearenceToolStripMenuItem.Click
        Frm_WorkOrderClearence.MdiParent = Me
        Get_Right(UserCode, WorkOrderClearenceToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        If Get_Property("In-Menu", "Work_Order", "0") = 1 Then
            Frm_WorkOrderClearence.Show()
        End If

    End Sub

    Private Sub WorkOrderReportToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WorkOrderReportToolStripMenuItem1.Click
        NewWorkOrderRpt.MdiParent = Me
        Get_Right(UserCode, WorkOrderReportToolStripMenuItem1.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        If Get_Property("In-Menu", "Work_Order", "0") = 1 Then
            NewWorkOrderRpt.Show()
        End If
    End Sub

    Private Sub StockCalculationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StockCalculationToolStripMenuItem.Click
        Frm_StockProcedure.MdiParent = Me
        Get_Right(UserCode, StockCalculationToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        Frm_StockProcedure.Show()
    End Sub

    Private Sub MultiReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiReportToolStripMenuItem.Click
        NEWRep.MdiParent = Me
        Get_Right(UserCode, MultiReportToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Fshow = 0 Then Exit Sub
        NEWRep.Show()
    End Sub

End Class
End Namespace
