' Work order entry: loading fills the party, department and item lookups and shows the user's
' rights as letters, then clearform readies a blank order with the next entry number for the
' branch. Editing a grid cell recomputes that row's amount and the order total. Saving checks the
' order number, party, department and item quantities, resolves names to master codes, and only
' then writes the header and its numbered lines in one transaction. After a successful save the
' form is cleared again, which takes a fresh entry number.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
''' <summary>
''' Work order entry (Account Entry, Work Order): a customer's order with its agreement, department
''' and items. It writes TrnWorkOrder and TrnWorkOrderL, which the sale entry draws against
''' (PendQty), the payment receipt reads by AgreementNo, the monthly target fills (T1..T12) and the
''' work order report lists. Ta15 holds the order amount.
''' </summary>
Public Class Frm_WorkOrder
    ''' <summary>
    ''' Filled by Get_Right on load; Add = 0 disables the save button and also makes the save
    ''' handler return at once.
    ''' </summary>
    Dim URights As URR
    ''' <summary>
    ''' Shared by clearform, MasterId and the save loop; each use closes and reopens cn itself
    ''' rather than relying on its earlier state.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader

    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    Private Sub Frm_WorkOrder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        CenterForm(Me)
        ServerDate()
        ' The party list offers only approved ledgers, and the department list offers only MstGen
        ' rows of type DEPARTMENT.
        gridtxtparty.DbQuery = "SELECT LedNmE FROM MstLedger where Approve='1' order by LedNmE"
        gridtxtparty.fieldnm = "LedNmE"
        gridtxtparty.TabNm = "MstLedger"
        gridtxtparty.CheckValue = True
        gridtxtdept.DbQuery = "select Name from MstGen where MstName='DEPARTMENT' order by Name"
        gridtxtdept.fieldnm = "Name"
        gridtxtdept.TabNm = "MstGen"
        gridtxtdept.CheckValue = True
        Dim items As New DataTable
        ' Only active, approved items of type ITM become choices in the grid's item column.
        Using da As New SqlDataAdapter("SELECT ItemNmE FROM MstItm WHERE Data='ITM' AND ChkActInact=0 AND Approve='1' ORDER BY ItemNmE", cn)
            da.Fill(items)
        End Using
        For Each r As DataRow In items.Rows
            ColItem.Items.Add(r(0).ToString)
        Next
        Get_Right(UserCode, MDIParent1.WorkOrderToolStripMenuItem.Tag, branch, 1, URights)
        ' One letter per granted right, in a fixed order, e.g. Add and Print only gives "AP".
        Dim rightsText As String = ""
        If URights.Add = 1 Then rightsText = rightsText & "A"
        If URights.Edit = 1 Then rightsText = rightsText & "E"
        If URights.Del = 1 Then rightsText = rightsText & "D"
        If URights.Fshow = 1 Then rightsText = rightsText & "F"
        If URights.VEIW = 1 Then rightsText = rightsText & "V"
        If URights.Printing = 1 Then rightsText = rightsText & "P"
        LblRight.Text = rightsText
        clearform()
    End Sub

    ''' <summary>Empties the form for a new order and takes the next entry number of this branch.</summary>
    Private Sub clearform()
        txtorderno.Text = ""
        gridtxtparty.TextBox1.Text = ""
        gridtxtparty.gridvis()
        gridtxtdept.TextBox1.Text = ""
        gridtxtdept.gridvis()
        txtagreementno.Text = ""
        txtcapacity.Text = ""
        dtporder.Value = CDate(ServerDateTime).Date
        dtpagreement.Value = CDate(ServerDateTime).Date
        dtpstart.Value = CDate(ServerDateTime).Date
        DGV.Rows.Clear()
        txttotal.Text = "0.00"
        ' Finds the highest entry number whose millions part equals the branch. Read Uncommitted
        ' lets it see rows that other sessions have not committed yet.
        cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select top 1 EntNo from TrnWorkOrder where EntNo/1000000=@branch order by EntNo desc", cn)
        cmd.Parameters.AddWithValue("@branch", Convert.ToString(branch))
        cn.Close()
        cn.Open()
        Dim last As Object = cmd.ExecuteScalar
        cn.Close()
        ' With no earlier order in the branch, numbering starts at the branch followed by 000001,
        ' e.g. branch 2 gives 2000001; otherwise the last number plus one, e.g. 2000005 gives
        ' 2000006.
        If last Is Nothing OrElse IsDBNull(last) Then
            txtcode.Text = branch & "000001"
        Else
            txtcode.Text = Convert.ToString(Convert.ToInt64(last) + 1)
        End If
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        txtorderno.Focus()
    End Sub

    Private Sub DGV_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Dim r As DataGridViewRow = DGV.Rows(e.RowIndex)
        ' Val turns blank or non-numeric text into 0, so a missing rate gives 0.00. Example: qty 3
        ' and rate 12.5 give 37.50.
        r.Cells(ColAmount.Index).Value = Format(Val(Convert.ToString(r.Cells(ColQty.Index).Value)) * Val(Convert.ToString(r.Cells(ColRate.Index).Value)), "0.00")
        ' The total is summed again over every row rather than adjusted by the change, so rows
        ' that were cleared drop out of it.
        Dim t As Double = 0
        For Each row As DataGridViewRow In DGV.Rows
            t = t + Val(Convert.ToString(row.Cells(ColAmount.Index).Value))
        Next
        txttotal.Text = Format(t, "0.00")
    End Sub

    ''' <summary>The MstID of a master name, or -1 when there is none.</summary>
    Private Function MasterId(ByVal sql As String, ByVal name As String) As Long
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@name", name)
        cn.Close()
        cn.Open()
        Dim v As Object = cmd.ExecuteScalar
        cn.Close()
        ' -1 marks a name with no master row; real codes are assumed to be non-negative, since
        ' callers test for < 0.
        If v Is Nothing OrElse IsDBNull(v) Then Return -1
        Return Convert.ToInt64(v)
    End Function

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        If URights.Add = 0 Then Exit Sub
        ' Val reads only the leading number, so a blank order number or one starting with a letter
        ' counts as 0 and is rejected.
        If Val(txtorderno.Text) = 0 Then
            MsgBox("Enter The Order No !!", MsgBoxStyle.OkOnly, MsgTitle)
            txtorderno.Focus()
            Exit Sub
        End If
        Dim cdled As Long = MasterId("select CdLed from MstLedger where LedNmE=@name", gridtxtparty.TextBox1.Text)
        If cdled < 0 Then
            MsgBox("Enter The Party Name !!", MsgBoxStyle.OkOnly, MsgTitle)
            gridtxtparty.TextBox1.Focus()
            Exit Sub
        End If
        Dim cddept As Long = MasterId("select MstID from MstGen where MstName='DEPARTMENT' and Name=@name", gridtxtdept.TextBox1.Text)
        If cddept < 0 Then
            MsgBox("Enter Proper Department", MsgBoxStyle.OkOnly, MsgTitle)
            gridtxtdept.TextBox1.Focus()
            Exit Sub
        End If
        Dim lines As New List(Of Object())
        For Each row As DataGridViewRow In DGV.Rows
            ' The new-entry row and rows without an item are skipped and never checked for
            ' quantity.
            If row.IsNewRow OrElse Convert.ToString(row.Cells(ColItem.Index).Value) = "" Then Continue For
            Dim qty As Double = Val(Convert.ToString(row.Cells(ColQty.Index).Value))
            ' One bad quantity aborts the whole save before anything is written.
            If qty <= 0 Then
                MsgBox("Enter The Quantity !!", MsgBoxStyle.OkOnly, MsgTitle)
                DGV.CurrentCell = row.Cells(ColQty.Index)
                Exit Sub
            End If
            cmd = New SqlCommand("select CdItem, PurchaseUnit from MstItm where ItemNmE=@name and Data='ITM'", cn)
            cmd.Parameters.AddWithValue("@name", Convert.ToString(row.Cells(ColItem.Index).Value))
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            ' An item name with no ITM row in MstItm is left out without a message. If every row
            ' is left out, the empty-list check below stops the save.
            If dr.Read Then
                Dim rate As Double = Val(Convert.ToString(row.Cells(ColRate.Index).Value))
                ' A null purchase unit is stored as 0. The amount is taken again as qty times
                ' rate, not from the grid cell.
                lines.Add(New Object() {dr.GetValue(0), If(dr.IsDBNull(1), 0, dr.GetValue(1)), qty, rate, qty * rate})
            End If
            cn.Close()
        Next
        If lines.Count = 0 Then
            MsgBox("Enter The Items Of The Order !!", MsgBoxStyle.OkOnly, MsgTitle)
            DGV.Focus()
            Exit Sub
        End If
        ' The header and line inserts run on ConCommit inside one transaction, so they are
        ' committed or rolled back together.
        If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
        Trans = ConCommit.BeginTransaction
        Try
            CmdCommit.Connection = ConCommit
            CmdCommit.Transaction = Trans
            ' IsEditDel is fixed to 'C'; host_name() and getdate() are taken on the server, not on
            ' the workstation.
            CmdCommit.CommandText = "INSERT INTO TrnWorkOrder (EntNo, OrderNo, OrderDT, CdLed, CdDept, AgreementNo, AgreementDt, StartDt, Capacity, Ta15, IsEditDel, CdUser, HostId, UserDt) " & _
                "VALUES (@EntNo, @OrderNo, @OrderDT, @CdLed, @CdDept, @AgreementNo, @AgreementDt, @StartDt, @Capacity, @Ta15, 'C', @CdUser, host_name(), getdate())"
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
            CmdCommit.Parameters.AddWithValue("@OrderNo", txtorderno.Text.Trim)
            ' Dates are sent as dd/mmm/yyyy text, so the server converts them itself.
            CmdCommit.Parameters.AddWithValue("@OrderDT", VB6.Format(dtporder.Value, "dd/mmm/yyyy"))
            CmdCommit.Parameters.AddWithValue("@CdLed", cdled)
            CmdCommit.Parameters.AddWithValue("@CdDept", cddept)
            CmdCommit.Parameters.AddWithValue("@AgreementNo", txtagreementno.Text.Trim)
            CmdCommit.Parameters.AddWithValue("@AgreementDt", VB6.Format(dtpagreement.Value, "dd/mmm/yyyy"))
            CmdCommit.Parameters.AddWithValue("@StartDt", VB6.Format(dtpstart.Value, "dd/mmm/yyyy"))
            CmdCommit.Parameters.AddWithValue("@Capacity", Val(txtcapacity.Text))
            CmdCommit.Parameters.AddWithValue("@Ta15", Val(txttotal.Text))
            CmdCommit.Parameters.AddWithValue("@CdUser", UserCode)
            CmdCommit.ExecuteNonQuery()
            Dim n As Integer = 0
            For Each l As Object() In lines
                n = n + 1
                ' PendQty starts equal to WOQty because both take @Qty, and each line starts with
                ' status 'N'.
                CmdCommit.CommandText = "INSERT INTO TrnWorkOrderL (EntNo, AutoNo, CdItem, Unit, WOQty, PendQty, Rate, Amt, Status, IsEditDel, Branchno) " & _
                    "VALUES (@EntNo, @AutoNo, @CdItem, @Unit, @Qty, @Qty, @Rate, @Amt, 'N', 'C', @Branchno)"
                ' Parameters are cleared on each pass because the same names are added again for
                ' every line.
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                CmdCommit.Parameters.AddWithValue("@AutoNo", n)
                CmdCommit.Parameters.AddWithValue("@CdItem", l(0))
                CmdCommit.Parameters.AddWithValue("@Unit", l(1))
                CmdCommit.Parameters.AddWithValue("@Qty", l(2))
                CmdCommit.Parameters.AddWithValue("@Rate", l(3))
                CmdCommit.Parameters.AddWithValue("@Amt", l(4))
                CmdCommit.Parameters.AddWithValue("@Branchno", branchno.ToString)
                CmdCommit.ExecuteNonQuery()
            Next
            InsertLog("Work Order", txtorderno.Text.Trim, txtcode.Text, 0, "C")
            Trans.Commit()
            CmdCommit.Parameters.Clear()
            ConCommit.Close()
        Catch ex As Exception
            ' On any failure nothing is kept, and the form keeps its entries and entry number so
            ' the save can be retried.
            Trans.Rollback()
            ConCommit.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical, MsgTitle)
            Exit Sub
        End Try
        MsgBox("Record Is Successfully Inserted !!", MsgBoxStyle.OkOnly, MsgTitle)
        ' Clearing after a successful save fetches the next entry number, which now includes the
        ' order just saved.
        clearform()
    End Sub

    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        clearform()
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub Frm_WorkOrder_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub
End Class
End Namespace
