' Drives the sale entry form's print button, its repainting and its Enter/Escape keyboard flow
' between the department, party, pending work order and item grids. For the "Work Order" entry
' type, confirming a department loads that department's parties with pending order lines into the
' party lookup. The checkbox's Enter key then opens either the pending order grid or the MSF item
' grid. Choosing an order line in the pending order grid fills MSF only if MSF holds no other work
' order and does not already have that item. Form-level fields such as j, g and v are shared
' between these handlers.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form
    Dim ds As New DataSet
    Dim ds1 As New DataSet
    ''' <summary>
    ''' j also serves as the row index in dgvPendingOrder_KeyDown. After that handler, it holds the
    ''' conflicting row or MSF.Rows.
    ''' </summary>
    Dim k As Integer = 0, j As Integer = 0, f As Integer = 0, g As Integer = 0, o As Integer = 0, p As Integer = 0, u As Integer = 0
    Dim SC1 As New MSScriptControl.ScriptControl
    ''' <summary>
    ''' chkimtoimvat_KeyPress sets v back to 1 each time it enters the MSF grid.
    ''' </summary>
    Dim v As Integer = 1
    Dim sPath As String = "C:\Windows\X.ini"
    Dim cshamt As Double = 0, skiamt As Double = 0, vtamt As Double = 0, avtamt As Double = 0
    Dim CommId As Integer = 0
    Dim Gen_Code As String = ""
    Dim CdDebit As String = "0", CdCredit As String = "0"
    Dim adp As New SqlDataAdapter
    Dim Pline As Integer = 0 'For Head Office qaulity Explosion Status
    Dim dset As New DataSet, dsetV As New DataSet, dsetVatDet As New DataSet
    Dim dsCname As New DataSet

    ''' <summary>
    ''' The enabled state is recomputed from URights.Printing on every click. A value of 0 disables
    ''' the button and stops, so txtcode's entry is printed only when the right is nonzero.
    ''' </summary>
    Private Sub btnPrint_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.ClickEvent
        btnPrint.Enabled = IIf(URights.Printing = 0, False, True)
        If btnPrint.Enabled = False Then Exit Sub
        Win_Print(txtcode.Text)
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' frmset runs after InitializeComponent, once the designer controls exist.
        frmset(Me)
    End Sub

    Private Sub Frm_SaleEntry_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' The whole form is redrawn through FormRePaint on every paint.
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        ' Each panel and group box handler passes its own container to the shared GropboxRePaint.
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

    Private Sub Panel6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub

    Private Sub Panel7_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel7.Paint
        GropboxRePaint(Panel7)
    End Sub

    Private Sub Panel8_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub

    Private Sub Panel9_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel9.Paint
        GropboxRePaint(Panel9)
    End Sub

    Private Sub Panel10_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel10.Paint
        GropboxRePaint(Panel10)
    End Sub

    Private Sub GroupBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GroupBox1.Paint
        GropboxRePaint(GroupBox1)
    End Sub

    Private Sub paniteminfo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles paniteminfo.Paint
        GropboxRePaint(paniteminfo)
    End Sub

    Private Sub CheckedListBox1_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox1.TabIndexChanged
        lblmessage.Text = CheckedListBox1.SelectedIndex.ToString
    End Sub
    Private Sub gridtxtDepartment_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtDepartment.TKeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            ' An empty department keeps focus here, so the party lookup is never set up without
            ' one.
            If gridtxtDepartment.TextBox1.Text = "" Then
                MsgBox("Enter Proper Department", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtDepartment.TextBox1.Focus()
                Exit Sub
            End If
            If cmbEntryType.SelectedItem = "Work Order" Then
                Dim DeptCode As Integer = 0
                ' The department name is bound as a parameter. If no row matches, DeptCode stays
                ' 0; if several match, the last one read wins.
                cmd = New SqlCommand("select MstId from mstgen where mstname='DEPARTMENT' and name = @name", cn)
                cmd.Parameters.AddWithValue("@name", gridtxtDepartment.TextBox1.Text)
                ' The connection is closed before Open so that Open does not fail when it is
                ' already open.
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                Do While dr.Read
                    DeptCode = dr.GetInt32(0)
                Loop
                cn.Close()
                ' The lookup lists distinct parties with work order lines that are not marked 'Y',
                ' still have PendQty above 0, are dated on or before dat and belong to this
                ' department.
                GridtxtPartyNm.DbQuery = "Select Distinct LedNme From TrnWorkOrder INNER JOIN TrnWorkOrderL ON TrnWorkOrder.EntNo = TrnWorkOrderL.Entno INNER JOIN MstLedger ON TrnWorkOrder.CdLed = MstLedger.CdLed Where TrnWorkOrder.Orderdt <='" & dat & "' And (TrnWorkOrderL.Status <> N'Y') AND (TrnWorkOrderL.PendQty > 0) AND TrnWorkOrder.CdDept='" & DeptCode & "'  order by LedNme"
                ' This is the same filter limited to one row, so the alphabetically first party is
                ' prefilled.
                sql = "Select Distinct top 1 LedNme From TrnWorkOrder INNER JOIN TrnWorkOrderL ON TrnWorkOrder.EntNo = TrnWorkOrderL.Entno INNER JOIN MstLedger ON TrnWorkOrder.CdLed = MstLedger.CdLed Where TrnWorkOrder.Orderdt <='" & dat & "' And (TrnWorkOrderL.Status <> N'Y') AND (TrnWorkOrderL.PendQty > 0) AND TrnWorkOrder.CdDept='" & DeptCode & "'  order by LedNme"
                cmd = New SqlCommand(sql, cn)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                ' When no party qualifies, the party text box keeps its previous text.
                If dr.Read Then
                    GridtxtPartyNm.TextBox1.Text = dr.Item(0)
                End If
            Else
                ' Other entry types list only approved ledgers, with no department filter.
                GridtxtPartyNm.DbQuery = "SELECT MstLedger.LedNme FROM MstLedger Where MstLedger.approve='1' Order By MstLedger.LedNme"
            End If
            GridtxtPartyNm.fieldnm = "LedNme"
            GridtxtPartyNm.Focus()
        End If
    End Sub
    Private Sub chkimtoimvat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkimtoimvat.KeyPress
        ' For a work order, Enter goes to the pending order list; any other type moves into the
        ' MSF item grid.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            If cmbEntryType.SelectedItem = "Work Order" Then
                e.Handled = True
                dgvPendingOrder.Focus()
            Else
                ' The MSF editor box is sized to match the party text box height.
                GridtxtRegCol.Height = GridtxtPartyNm.TextBox1.Height
                MSF.Focus()
                ' Row 0 is the header, so row 1 is selected only when data rows exist.
                If MSF.Row > 0 Then MSF.Row = 1
                If cmbEntryType.SelectedItem = "Work Order" Then
                    If EnggOff = 0 Then MSF.Col = 19 Else MSF.Col = 22
                Else
                    MSF.Col = 4
                End If
                ' g is set to 1 only when Panel6 is hidden; it is left unchanged otherwise.
                If Panel6.Visible = False Then g = 1
                v = 1
                If cmbEntryType.SelectedItem = "Work Order" Then
                    dgvPendingOrder.Focus()
                Else
                    SetATextBox()
                End If
            End If
        End If
    End Sub
    Private Sub txtadd1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtadd1.KeyPress
        ' Enter moves on to txtbook.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            txtbook.Focus()
        End If
    End Sub

    Private Sub dgvPendingOrder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvPendingOrder.KeyDown
        ' Escape closes the pending order list without adding anything and moves the cursor to row
        ' 1, column 3 of MSF1 when it has data rows.
        If e.KeyCode = Keys.Escape Then
            dgvPendingOrder.Visible = False
            If MSF1.Row > 0 Then
                MSF1.Row = 1
                MSF1.Col = 3
            End If
            SetTextBox1()
        ElseIf e.KeyCode = Keys.Enter Then
            e.Handled = True
            ' NullNum and NullStr read the chosen line's order number and item name.
            Dim ENTNO As Integer = NullNum(dgvPendingOrder.Item("Entno", dgvPendingOrder.CurrentRow.Index).Value)
            Dim ITEMNO As String = NullStr(dgvPendingOrder.Item("Item Name", dgvPendingOrder.CurrentRow.Index).Value)
            Dim BOOL As Boolean = True, _RTGNO As Integer, _RTGITEM As String
            ' Column 42 holds each MSF row's work order number and column 4 its item name. For
            ' example, choosing order 15 item "Bolt" is refused if a row already has 15/"Bolt",
            ' and also if any row has order 12. Rows whose column 42 reads 0 are ignored, so MSF
            ' can only hold lines from one work order.
            For j = 1 To MSF.Rows - 1
                _RTGNO = Val(MSF.TextMatrix(j, 42).ToString)
                _RTGITEM = MSF.TextMatrix(j, 4).ToString
                If ENTNO = _RTGNO And ITEMNO = _RTGITEM Then
                    MsgBox("Can't Select Same Item Name With Same Work Order No.", vbOKOnly, MsgTitle)
                    BOOL = False
                    Exit For
                ElseIf ENTNO <> _RTGNO And _RTGNO <> 0 Then
                    MsgBox("Can't Select Other Work Order No.", vbOKOnly, MsgTitle)
                    BOOL = False
                    Exit For
                End If
            Next
            ' FillMSF runs only when no conflict was found. Default handling of the key is then
            ' restored, while a refused pick leaves the key marked handled.
            If BOOL Then
                FillMSF()
                e.Handled = False
            End If
        End If
    End Sub
End Class
End Namespace
