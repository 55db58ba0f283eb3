' Rebuilds the FIFO allocation of issued quantities against inward material lots (trnminl) for one
' item or for every item that has sub-issue lines. Proceed and Regenerate set RegenerateFIFO and,
' depending on AllItems, call GenerateAll or GenerateItem. Both skip items with confirmed return
' quantities and pass the rest to Single_item_FIFo_ISS, which resets the item's consumed
' quantities, walks its issues by date and consumes the oldest lots first, inserting new
' trnsubissuel rows flagged tmp=1. Follow-up updates then copy PO and MIN details onto the new
' rows and delete the superseded tmp=0 rows. Further buttons backfill MIN dates and call Module1
' routines.
Option Explicit On
Imports System.Data.SqlClient
Imports ADODB
Namespace Inventory
Public Class Frm_StockProcedure
    Dim cmd As SqlCommand
    Dim cmd1 As SqlCommand
    Dim dr As SqlDataReader
    Dim drin As SqlDataReader
    ''' <summary>
    ''' Quantity of the current issue still waiting to be allocated; reduced lot by lot inside
    ''' Single_item_FIFo_ISS until it reaches 0 or the lots run out.
    ''' </summary>
    Dim Qty As Double
    Dim cn2 As New SqlConnection
    ''' <summary>
    ''' Rs and RsIss are form-level and reused on every call, which is why Single_item_FIFo_ISS
    ''' closes them first if they are still open.
    ''' </summary>
    Dim Rs As New Recordset
    Dim RsIss As New Recordset
    Dim RSItem As New Recordset
    Dim MINRS As New Recordset
    Dim qt As Double
    Dim cditem1 As String = ""
    Dim ItemName1 As String = ""
    Dim URights As URR
    ''' <summary>
    ''' When True the allocation source is TrnIssueL.IssueQty; when False it is the Pqty of the
    ''' existing tmp=0 sub-issue lines.
    ''' </summary>
    Dim RegenerateFIFO As Boolean = False
    ''' <summary>
    ''' Set by rdbAll; chooses GenerateAll over GenerateItem in both run buttons.
    ''' </summary>
    Dim AllItems As Boolean = False

    Public Sub New()
        InitializeComponent()
        MainMod.frmset(Me)
    End Sub

    Sub UserRights()
        ' Rights are read for the stock-calculation menu entry's tag and the current user and
        ' branch; each granted flag adds one letter, so Add and View alone give "AV".
        Module1.Get_Right(Module1.UserCode, MDIParent1.StockCalculationToolStripMenuItem.Tag, Module1.branch, 1, URights)
        Dim rightsText As String = ""
        If URights.Add = 1 Then rightsText = rightsText + "A"
        If URights.Edit = 1 Then rightsText = rightsText + "E"
        If URights.Del = 1 Then rightsText = rightsText + "D"
        If URights.Fshow = 1 Then rightsText = rightsText + "F"
        If URights.VEIW = 1 Then rightsText = rightsText + "V"
        If URights.Printing = 1 Then rightsText = rightsText + "P"
        LblRight.Text = rightsText
    End Sub

    Private Sub btnProceed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProceed.Click
        ' Cleared here because a cancelled Regenerate attempt may have left it True.
        RegenerateFIFO = False
        If AllItems Then
            GenerateAll()
        Else
            GenerateItem()
        End If

    End Sub

    Private Sub btnRegenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegenerate.Click
        RegenerateFIFO = True
        ' Regeneration runs only when the typed text matches the expected value; any other input
        ' shows the message and returns before any data changes.
        If InputBox("Enter Password", "Admin Permission", "").ToString = "ADMIN_PASSWORD_PLACEHOLDER" Then
        Else
            MsgBox("Wrong Password") : Exit Sub

        End If

        If AllItems Then
            GenerateAll()
        Else
            GenerateItem()
        End If
    End Sub

    Private Sub GenerateAll()
        Dim x As Double

        ' Only items present both in mstitm and in trnsubissuel are processed, in mstitm autono
        ' order.
        Module1.sql = "select cditem from mstitm where cditem in (select distinct cditem from trnsubissuel)order by autono"
        RSItem.Open(Module1.sql, Module1.cn1, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        While Not RSItem.EOF
            x = 0

            ' Total returned quantity of the item over confirmed returns; isnull yields 0 when it
            ' has none, so x stays 0.
            Module1.sql = "select isnull(sum(retqty),0) from trnreturnl inner join trnreturn on trnreturnl.entno=trnreturn.entno where cditem=@cditem and iseditdel='c'       "
            cmd = New SqlCommand(Module1.sql, cn)
            cmd.Parameters.AddWithValue("@cditem", RSItem.Fields(0).Value.ToString)
            If cn.State = ConnectionState.Closed Then cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then

                x = dr.Item(0)
            End If
            dr.Close()

            ' Any positive return total skips the item with a message; the recordset still
            ' advances so the loop continues with the next item.
            If x > 0 Then
                Module1.sql = "SELECT ITEMNME FROM MSTITM WHERE CDITEM=@cditem"
                cmd = New SqlCommand(Module1.sql, cn)
                cmd.Parameters.AddWithValue("@cditem", RSItem.Fields(0).Value.ToString)
                If cn.State = ConnectionState.Closed Then cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    ' If the name is null or empty, ItemName1 keeps whatever the previous item
                    ' set.
                    If Convert.ToString(dr.Item(0)) <> "" And Not IsDBNull(dr.Item(0)) Then ItemName1 = dr.Item(0).ToString
                End If
                dr.Close()
                MsgBox("Item " & ItemName1 & " Has Issue Return Entry, Can't Update ")
                RSItem.MoveNext()
            Else
                ' "M" mode skips the per-item follow-up updates, because the table-wide versions
                ' below run once after every item is done.
                Single_item_FIFo_ISS(RSItem.Fields(0).Value.ToString, "M")
                RSItem.MoveNext()
            End If

        End While
        RSItem.Close()
        ' These table-wide updates mirror the per-item block in Single_item_FIFo_ISS. The tmp=0
        ' delete comes last so superseded rows are removed only after every item's new rows exist.
        Module1.sql = "update trnsubissuel set poentno=(select poentno from trnminl where trnminl.autono=trnsubissuel.atonominl and tmp=1 )"
        Module1.cn1.Execute(Module1.sql)
        Module1.sql = "update trnsubissuel set minno=(select Entno from trnminl where trnminl.autono=trnsubissuel.atonominl and tmp=1 )"
        Module1.cn1.Execute(Module1.sql)
        Module1.sql = "update trnsubissuel set mindt=(select trnmin.mindt from trnmin inner join trnminl on trnminl.entno=trnmin.entno where trnminl.autono=trnsubissuel.atonominl and trnsubissuel.tmp=1 )"
        Module1.cn1.Execute(Module1.sql)
        Module1.sql = "update trnsubissuel set fifolifo='FIFO' WHERE TMP=1 "
        Module1.cn1.Execute(Module1.sql)
        ' Builds series and PO number text: Series "A" with CdPoNo 15 gives "A 15", since LTRIM
        ' strips the padding STR adds.
        Module1.sql = " update trnsubissuel set PONOSEREIS=(SELECT TrnPurchaseOrder.Series + ' ' + LTRIM(STR(TrnPurchaseOrder.CdPoNo)) AS ponoseries"
        Module1.sql = Module1.sql & " from trnpurchaseorder where trnsubissuel.poentno=TrnPurchaseOrder.entno and trnsubissuel.tmp=1 )"
        Module1.cn1.Execute(Module1.sql)
        Module1.cn1.Execute("update trnsubissuel set ISSRETURN=0 WHERE TMP=1 ")
        ' The scalar subquery expects at most one trnissuel row per entry and item; SQL Server
        ' raises an error if it returns more.
        Module1.sql = "update trnsubissuel set CostHead=(select trnissuel.costhead from trnissuel where trnsubissuel.entno=trnissuel.entno and trnsubissuel.cditem=trnissuel.cditem) "
        Module1.cn1.Execute(Module1.sql)
        Module1.cn1.Execute("Delete from trnsubissuel where tmp =0")
        MsgBox("Process done Sucessfully.")
    End Sub

    Private Sub GenerateItem()
        If Gridtxtitemno.TextBox1.Text = "" Then
            MsgBox("Select Item Name ") : Gridtxtitemno.TextBox1.Focus() : Exit Sub
        End If
        ' The picker holds the item name, so the code is looked up by name; if no row matches,
        ' cditem1 keeps its earlier value.
        Module1.sql = "SELECT CDITEM FROM MSTITM WHERE ITEMNME=@itemnme"

        cmd = New SqlCommand(Module1.sql, Module1.cn)
        cmd.Parameters.AddWithValue("@itemnme", Gridtxtitemno.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader

        Dim x As Double
        If dr.Read Then
            If Convert.ToString(dr.Item(0)) <> "" And Not IsDBNull(dr.Item(0)) Then cditem1 = dr.Item(0).ToString
        End If
        x = 0

        ' Same confirmed-return check as in GenerateAll; a positive total blocks the run for this
        ' item.
        Module1.sql = "select isnull(sum(retqty),0) from trnreturnl inner join trnreturn on trnreturnl.entno=trnreturn.entno where cditem=@cditem and iseditdel='c'       "
        cmd = New SqlCommand(Module1.sql, Module1.cn)
        cmd.Parameters.AddWithValue("@cditem", cditem1.ToString)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            x = dr.Item(0)
        End If
        dr.Close()

        If x > 0 Then
            MsgBox("Item Has Issue Return Entry")
        Else

            ' "s" mode makes Single_item_FIFo_ISS run the per-item follow-up updates itself.
            Call Single_item_FIFo_ISS(cditem1, "s")
            MsgBox("Process done Sucessfully.")

        End If

    End Sub

    Private Sub Single_item_FIFo_ISS(Optional ByVal cditem As String = "0", Optional ByVal sm As String = "s")
        ' The default "0" means no item was given; the prompt appears only in single-item mode.
        If cditem = "0" Then
            If sm = "s" Then MsgBox("Please Select Item Name..")
            Exit Sub
        Else
        End If


        ' Shows the item code in the form caption as progress while all items run.
        Text = cditem
        Dim x As Integer = 0

        ' Consumed and returned quantities on the item's lots are zeroed so allocation starts from
        ' full stock, and existing sub-issue rows are marked tmp=0 so the new rows (tmp=1) can be
        ' told apart and the old ones deleted later. The reset must come before the select below,
        ' which reads the tmp=0 rows.
        Module1.sql = "Update trnminl set Issueunitqty=0, IssrQty=0 where cditem=?"
        AdoCommand(Module1.sql, cditem.ToString).Execute()
        Module1.sql = "update trnsubissuel set atonominl=0, tmp=0 where cditem=?"
        AdoCommand(Module1.sql, cditem.ToString).Execute()
        If RegenerateFIFO = False Then
            ' Issues are read in issue-date order, which makes the oldest issue take the oldest
            ' lots first.
            Module1.sql = "SELECT TrnSubIssueL.Pqty,TrnSubIssueL.EntNo FROM TrnIssue INNER JOIN TrnSubIssueL ON TrnIssue.EntNo = TrnSubIssueL.EntNo"
            Module1.sql = Module1.sql & " WHERE TrnSubIssueL.tmp =0 and (TrnIssue.IsEditDel = 'c') AND (TrnSubIssueL.CdItem = ?) and TrnSubIssueL.Pqty is not null order by TrnIssue.IssueDt"
        Else
            Module1.sql = "SELECT TrnIssueL.IssueQty AS PQTY,TrnIssueL.EntNo FROM TrnIssue INNER JOIN TrnIssueL ON TrnIssue.EntNo = TrnIssueL.EntNo"
            Module1.sql = Module1.sql & " WHERE  (TrnIssue.IsEditDel = 'c') AND (TrnIssueL.CdItem = ?) and TrnIssueL.IssueQty is not null order by TrnIssue.IssueDt"
        End If
        If RsIss.State = ObjectStateEnum.adStateOpen Then RsIss.Close()
        RsIss.Open(AdoCommand(Module1.sql, cditem.ToString), , CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        ' Running total of allocated quantity across all issues of the item.
        qt = 0
        While Not RsIss.EOF
            Qty = (RsIss.Fields("pqty").Value).ToString
            ' Rs stays open when the inner loop ends by running out of lots, so it is closed here
            ' before reopening.
            If Rs.State = 1 Then Rs.Close()
            ' Lot stock is approvedqty + IssRQty + PreYearReturn - Issueunitqty - PreYearIssue,
            ' with nulls as 0; only lots with positive stock and positive approvedqty are read,
            ' oldest autono first. Reopening per issue makes each issue see stock already reduced
            ' by earlier allocations.
            Module1.sql = "SELECT isnull(approvedqty,0) + isnull(IssRQty,0) + isnull(PreYearReturn,0) - isnull(Issueunitqty,0) - isnull(PreYearIssue,0) as stock, EntNo, AutoNo, newrate, rate FROM TrnMINL WHERE (CdItem = ?) AND (IsEditDel = 'c') and isnull(approvedqty,0) + isnull(IssRQty,0) + isnull(PreYearReturn,0) - isnull(Issueunitqty,0) - isnull(PreYearIssue,0)>0 and isnull(approvedqty,0)>0 ORDER BY autono "
            Rs.Open(AdoCommand(Module1.sql, cditem.ToString), , CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Dim cprate As Double   ' current purchase rate
            While Not Rs.EOF
                ' Rate for the new rows: newrate, or rate when newrate is 0.
                cprate = IIf(Rs.Fields("newrate").Value = 0, Rs.Fields("rate").Value, Rs.Fields("newrate").Value)
                ' Example: an issue of 10 against lots with stock 4 then 8. The first lot falls to
                ' the Else branch, consuming 4 and leaving Qty 6; the second has 8 >= 6, consumes
                ' 6, sets Qty to 0 and stops. If the lots run out first, the remainder stays
                ' unallocated and the next issue is read.
                If Rs.Fields(0).Value >= Qty Then

                    Module1.sql = "Update trnminl set Issueunitqty=Issueunitqty+" & Qty.ToString & " where trnminl.autono=?"

                    AdoCommand(Module1.sql, Rs.Fields("AutoNo").Value.ToString).Execute()

                    ' The three ? markers take EntNo, CdItem and AtoNoMinl in the order of the
                    ' AdoCommand arguments below; quantity and rates are written as literals.
                    Module1.sql = "insert into TrnSubIssueL(EntNo,CdItem,IssueStock,Issue, Pqty,AtoNoMinl,tmp,rate,prate) values " & " (?,?" _
                                & ",'" & Qty.ToString & "','" & Qty.ToString & "','" & Qty.ToString & "',?,'1','" & cprate.ToString & "','" & cprate.ToString & "')"
                    AdoCommand(Module1.sql, RsIss.Fields(1).Value.ToString, cditem.ToString, Rs.Fields("autono").Value.ToString).Execute()
                    qt = qt + Qty
                    Qty = 0
                    Rs.Close()

                    Exit While


                Else

                    ' The whole remaining stock of this lot is consumed and recorded, then the
                    ' next lot is tried for what is left.
                    AdoCommand("Update trnminl set Issueunitqty=Issueunitqty+" & Rs.Fields(0).Value.ToString & " where trnminl.autono=?", Rs.Fields("AutoNo").Value.ToString).Execute()
                    Module1.sql = "insert into TrnSubIssueL(EntNo,CdItem,IssueStock,Issue,pqty,AtoNoMinl,tmp,rate,prate) values " & " (?,?" _
                                & ",'" & Rs.Fields(0).Value.ToString & "','" & Rs.Fields(0).Value.ToString & "','" & Rs.Fields(0).Value.ToString _
                                & "',?,'1','" & cprate.ToString & "','" & cprate.ToString & "')"
                    AdoCommand(Module1.sql, RsIss.Fields(1).Value.ToString, cditem.ToString, Rs.Fields("autono").Value.ToString).Execute()
                    Qty = Qty - Rs.Fields(0).Value
                    qt = qt + Rs.Fields(0).Value
                    Rs.MoveNext()

                End If

            End While
            RsIss.MoveNext()
        End While
        RsIss.Close()

        If sm = "s" Then
            ' Each statement passes the item code twice: once for the ? in the subquery and once
            ' for the outer WHERE, which limits the update to this item.
            Module1.sql = "update trnsubissuel set poentno=(select poentno from trnminl where trnminl.autono=trnsubissuel.atonominl and tmp=1 and trnsubissuel.cditem=?) where trnsubissuel.cditem=?"
            AdoCommand(Module1.sql, cditem.ToString, cditem.ToString).Execute()
            Module1.sql = "update trnsubissuel set minno=(select Entno from trnminl where trnminl.autono=trnsubissuel.atonominl and tmp=1 and trnsubissuel.cditem=?)where trnsubissuel.cditem=?"
            AdoCommand(Module1.sql, cditem.ToString, cditem.ToString).Execute()
            Module1.sql = "update trnsubissuel set mindt=(select trnmin.mindt from trnmin inner join trnminl on trnminl.entno=trnmin.entno where trnminl.autono=trnsubissuel.atonominl and trnsubissuel.tmp=1 and trnsubissuel.cditem=?) where trnsubissuel.cditem=?"
            AdoCommand(Module1.sql, cditem.ToString, cditem.ToString).Execute()
            Module1.sql = "update trnsubissuel set fifolifo='FIFO' WHERE TMP=1 and trnsubissuel.cditem=?"
            AdoCommand(Module1.sql, cditem.ToString).Execute()
            Module1.sql = " update trnsubissuel set PONOSEREIS=(SELECT TrnPurchaseOrder.Series + ' ' + LTRIM(STR(TrnPurchaseOrder.CdPoNo)) AS ponoseries"
            Module1.sql = Module1.sql & " from trnpurchaseorder where trnsubissuel.poentno=TrnPurchaseOrder.entno and trnsubissuel.tmp=1 and trnsubissuel.cditem=?) where trnsubissuel.cditem=?"
            AdoCommand(Module1.sql, cditem.ToString, cditem.ToString).Execute()
            AdoCommand("update trnsubissuel set ISSRETURN=0 WHERE TMP=1 and trnsubissuel.cditem=?", cditem.ToString).Execute()
            ' Only one ? here; the subquery correlates on entry and item instead.
            Module1.sql = "update trnsubissuel set CostHead=(select trnissuel.costhead from trnissuel where trnsubissuel.entno=trnissuel.entno and trnsubissuel.cditem=trnissuel.cditem ) where trnsubissuel.cditem=?"
            AdoCommand(Module1.sql, cditem.ToString).Execute()
            AdoCommand("Delete from trnsubissuel where cditem=? and tmp =0", cditem.ToString).Execute()

        End If
    End Sub

    ''' <summary>
    ''' Builds an ADO command on Module1.cn1 with the values bound positionally to the ? markers as
    ''' adVarWChar input parameters. Size is the value's length, at least 1, so "1234" gets size 4.
    ''' </summary>
    Private Function AdoCommand(ByVal text As String, ByVal ParamArray values() As String) As ADODB.Command
        Dim c As New ADODB.Command
        c.ActiveConnection = Module1.cn1
        c.CommandText = text
        For Each v As String In values
            c.Parameters.Append(c.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(v)), v))
        Next
        Return c
    End Function

    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim updatedCount As Integer = 1
        Dim cn2 As New SqlConnection
        ' A separate connection keeps the readers here apart from the recordset reading through
        ' Module1.cn1; the local cn2 shadows the form field of the same name.
        cn2 = New SqlConnection(" Timeout=80; Data Source='" & Module1.pcname & "'; Initial Catalog='" & Module1.DbName & "'; user id='" & Module1.Sql_USERID & "'; password='" & Module1.Sql_Password & "'")

        ' Only confirmed MIN lines with negative entry numbers are processed.
        Module1.sql = "SELECT EntNo, CdItem, CdPONo, POQty, ChlnQty, IsEditDel, POEntNo FROM TrnMINL  where iseditdel='c' and entno<0 order by entno"
        MINRS.Open(Module1.sql, Module1.cn1, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        While Not MINRS.EOF

            Module1.sql = "SELECT     TrnMIN.MINDt fROM         TrnMINL INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo"
            ' Finds a confirmed MIN line with the same item, PO quantity, challan quantity and PO
            ' entry, highest EntNo first, and takes its MIN date.
            Module1.sql = Module1.sql & " WHERE     (TrnMINL.CdItem = @cditem) AND (TrnMINL.POQty = " & MINRS.Fields("POQty").Value.ToString & ") AND (TrnMINL.ChlnQty = " & MINRS.Fields("ChlnQty").Value.ToString & ") AND (TrnMINL.IsEditDel = 'c') AND (TrnMINL.POEntNo = @poentno)"
            Module1.sql = Module1.sql & " ORDER BY TrnMINL.EntNo DESC"
            cmd = New SqlCommand(Module1.sql, cn2)
            cmd.Parameters.AddWithValue("@cditem", MINRS.Fields("cditem").Value.ToString)
            cmd.Parameters.AddWithValue("@poentno", MINRS.Fields("POEntNo").Value.ToString)
            ' Closing and reopening per row also closes the reader left open from the previous
            ' row.
            cn2.Close()
            cn2.Open()
            dr = cmd.ExecuteReader

            If dr.Read Then
                ' The date is written in MM/dd/yyyy form into min_dt of the negative entry.
                Module1.sql = "update trnminl set min_dt='" & Format(dr.Item(0), "MM/dd/yyyy") & "' where entno=" & MINRS.Fields("entno").Value.ToString & ""
                Module1.cn1.Execute(Module1.sql)
                ' Shows the running count of updated rows in the caption, starting at 1.
                Text = updatedCount
                updatedCount = updatedCount + 1

            End If
            MINRS.MoveNext()
        End While
        MINRS.Close()
        cn2.Close()

        MsgBox("Min Date Updated ! ! ! ")

    End Sub

    Private Sub Frm_StockProcedure_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Module1.condb()
        UserRights()
        ' Configures the item picker to look up names from mstitm.Itemnme.
        Gridtxtitemno.DbQuery = "select Itemnme from mstitm "
        Gridtxtitemno.TabNm = "MstItm"
        Gridtxtitemno.fieldnm = "Itemnme"
        Gridtxtitemno.CheckValue = True
        If LblRight.Text = "AEDFVP" Then
            'ok
        Else
            'ok
        End If
        ' Starts with Panel1 enabled and single-item mode selected.
        RadioButton1.Checked = True
        rdbItem.Checked = True
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()
    End Sub

    ''' <summary>
    ''' RadioButton1 and RadioButton2 handlers each flip Panel1 and Panel2, so both reach the same
    ''' state whichever one changed.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            Panel1.Enabled = True
            Panel2.Enabled = False

        Else
            Panel1.Enabled = False
            Panel2.Enabled = True

        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then
            Panel2.Enabled = True
            Panel1.Enabled = False

        Else
            Panel2.Enabled = False
            Panel1.Enabled = True

        End If
    End Sub

    Private Sub Frm_StockProcedure_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Call Module1.Newrate()
        MsgBox("Data Is Successfully Updated !!", MsgBoxStyle.Information, Module1.MsgTitle)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Shows the success message after GenerateItemStock returns, without checking a result.
        Call Module1.GenerateItemStock()
        MsgBox("Stock Calculation Successfully Done !!", MsgBoxStyle.Information, Module1.MsgTitle)
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbAll.CheckedChanged
        ' All-items mode disables the picker, since GenerateAll ignores it.
        If rdbAll.Checked Then
            AllItems = True
            Gridtxtitemno.Enabled = False
        Else
            AllItems = False
            Gridtxtitemno.Enabled = True
        End If
    End Sub

    Private Sub Gridtxtitemno_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gridtxtitemno.Load

    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbItem.CheckedChanged

    End Sub
End Class
End Namespace
