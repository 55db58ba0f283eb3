' Prepares a work order entry screen: each lookup box gets a table, field and query, then the form
' is cleared into insert mode and the user's rights are applied. Clearing computes the next entry
' code and order number from TrnTender, and each lookup opens and closes the shared connection cn.
' Line items are typed into grid MSF1 through one floating text box, txtset1, which SetTextBox1
' places over the current cell. Pressing Enter moves focus from order number through dates,
' reference, department and party, then across grid columns 1 to 5, filling amounts and the total.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_NewWorkOrder
    Inherits System.Windows.Forms.Form

    Private Sub Frm_NewWorkOrder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        gridtxtDepartment.TabNm = "MstGen"
        gridtxtDepartment.fieldnm = "name"
        ' The department list leaves out the placeholder 'NONE' entry.
        gridtxtDepartment.DbQuery = "select DISTINCT name from mstgen where mstname='DEPARTMENT' and name<>'NONE' order by name"
        GridtxtPartyNm.fieldnm = "LedNmE"
        GridtxtPartyNm.TabNm = "MstLedger"
        GridtxtPartyNm.DbQuery = "SELECT DISTINCT dbo.MstLedger.LedNmE FROM dbo.MstLedger order by dbo.MstLedger.LedNmE"
        Gridtxtledsrch.fieldnm = "LedNmE"
        Gridtxtledsrch.TabNm = "MstLedger"
        ' The query text is fixed here, from whatever TextBox1 holds at load, with single quotes
        ' doubled so an apostrophe cannot break the literal. An empty box gives the pattern '%',
        ' matching every ledger that has a current ('C') TrnTender row linked to a DEPARTMENT
        ' master.
        Gridtxtledsrch.DbQuery = " SELECT  DISTINCT  MstLedger.LedNmE  FROM TrnTender INNER JOIN  MstLedger ON TrnTender.CdLed = MstLedger.CdLed INNER JOIN  MstGen ON TrnTender.CdDepartment = MstGen.MstID  WHERE MstGen.MstName = 'DEPARTMENT' and iseditdel='C' and MstLedger.LedNme Like '" & Replace(Gridtxtledsrch.TextBox1.Text, "'", "''") & "%' order by MstLedger.LedNme"
        ' Each of the ten gridtxtpo boxes offers the distinct values already stored in the
        ' matching TrnTender column, T1 to T10.
        gridtxtpo1.fieldnm = "T1"
        gridtxtpo1.TabNm = "TrnTender"
        gridtxtpo1.DbQuery = "select distinct T1 from TrnTender order by T1"
        gridtxtpo2.fieldnm = "T2"
        gridtxtpo2.TabNm = "TrnTender"
        gridtxtpo2.DbQuery = "select distinct T2 from TrnTender order by T2"
        gridtxtpo3.fieldnm = "T3"
        gridtxtpo3.TabNm = "TrnTender"
        gridtxtpo3.DbQuery = "select distinct T3 from TrnTender order by T3"
        gridtxtpo4.fieldnm = "T4"
        gridtxtpo4.TabNm = "TrnTender"
        gridtxtpo4.DbQuery = "select distinct T4 from TrnTender order by T4"
        gridtxtpo5.fieldnm = "T5"
        gridtxtpo5.TabNm = "TrnTender"
        gridtxtpo5.DbQuery = "select distinct T5 from TrnTender order by T5"
        gridtxtpo6.fieldnm = "T6"
        gridtxtpo6.TabNm = "TrnTender"
        gridtxtpo6.DbQuery = "select distinct T6 from TrnTender order by T6"
        gridtxtpo7.fieldnm = "T7"
        gridtxtpo7.TabNm = "TrnTender"
        gridtxtpo7.DbQuery = "select distinct T7 from TrnTender order by T7"
        gridtxtpo8.fieldnm = "T8"
        gridtxtpo8.TabNm = "TrnTender"
        gridtxtpo8.DbQuery = "select distinct T8 from TrnTender order by T8"
        gridtxtpo9.fieldnm = "T9"
        gridtxtpo9.TabNm = "TrnTender"
        gridtxtpo9.DbQuery = "select distinct T9 from TrnTender order by T9"
        gridtxtpo10.fieldnm = "T10"
        gridtxtpo10.TabNm = "TrnTender"
        gridtxtpo10.DbQuery = "select distinct T10 from TrnTender order by T10"
        ' The form opens in INSERT mode with fresh numbers. Rights are applied after the clear so
        ' the button states reflect the user.
        btnnew1_Click(sender, e)
        UserRights()
    End Sub
    Private Sub getorderno()
        Try
            ' OrderNo is converted to Integer for sorting so that numeric order is used: '10'
            ' ranks above '9', where text order would put '9' first.
            sql = "Select Top 1 OrderNo from TrnTender Where TrnTender.IsEditDel='C' " _
            & "order by Convert(Integer,OrderNo) Desc"
            ' Close comes before Open because opening a connection that is already open throws.
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            dr = cmd.ExecuteReader
            Dim orderno As Integer = 0
            If dr.Read Then
                ' A blank or null top value restarts numbering at 1, as does an empty table.
                ' Example: highest current order '41' gives 42.
                If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                    orderno = dr.GetValue(0)
                    orderno = orderno + 1
                    txtOrderno.Text = orderno
                Else
                    txtOrderno.Text = 1
                End If
            Else
                txtOrderno.Text = 1
            End If
            cn.Close()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Sub UserRights()
        ' Get_Right fills URights for this user, branch and the menu item's Tag; the flags below
        ' read 1 as granted.
        Call Get_Right(UserCode, MDIParent1.NewWorkOrderToolStripMenuItem1.Tag, branch, 1, URights)
        Dim Rights As String = ""
        ' Granted rights become a letter code, e.g. add and print only give "AP".
        If URights.Add = 1 Then Rights = Rights & "A"
        If URights.Edit = 1 Then Rights = Rights & "E"
        If URights.Del = 1 Then Rights = Rights & "D"
        If URights.Fshow = 1 Then Rights = Rights & "F"
        If URights.VEIW = 1 Then Rights = Rights & "V"
        If URights.Printing = 1 Then Rights = Rights & "P"
        LblRight.Text = Rights
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        ' Save stays available if the user may either add or edit.
        If URights.Edit = 0 And URights.Add = 0 Then btnsave1.Enabled = False Else btnsave1.Enabled = True
    End Sub
    Private Sub clr()
        ' Both numbers are recomputed from the database on every clear, so a new entry always
        ' starts from the current highest values.
        codegenerate()
        getorderno()
        DTPOrder.Value = Date.Now.ToString
        DTPStart.Value = Date.Now.ToString
        DTPEnd.Value = Date.Now.ToString
        txtset1.Visible = False
        gridtxtDepartment.TextBox1.Text = ""
        gridtxtDepartment.gridvis()
        GridtxtPartyNm.TextBox1.Text = ""
        GridtxtPartyNm.gridvis()
        gridtxtpo1.TextBox1.Text = ""
        gridtxtpo1.gridvis()
        gridtxtpo2.TextBox1.Text = ""
        gridtxtpo2.gridvis()
        gridtxtpo3.TextBox1.Text = ""
        gridtxtpo3.gridvis()
        gridtxtpo4.TextBox1.Text = ""
        gridtxtpo4.gridvis()
        gridtxtpo5.TextBox1.Text = ""
        gridtxtpo5.gridvis()
        gridtxtpo6.TextBox1.Text = ""
        gridtxtpo6.gridvis()
        gridtxtpo7.TextBox1.Text = ""
        gridtxtpo7.gridvis()
        gridtxtpo8.TextBox1.Text = ""
        gridtxtpo8.gridvis()
        gridtxtpo9.TextBox1.Text = ""
        gridtxtpo9.gridvis()
        gridtxtpo10.TextBox1.Text = ""
        gridtxtpo10.gridvis()
        txtset1.Text = ""
        txtOrderno.Focus()
        ' Dropping to one row removes all items and keeps the header; going back to two leaves a
        ' single empty item row.
        MSF1.Rows = 1
        MSF1.Rows = 2
        lblmode.Text = "INSERT"
        oldentno = ""

        Txttotamt.Text = ""
        TxtRefNo.Text = ""
    End Sub
    Private Sub codegenerate()
        Try
            ' Rows belong to a branch when EntNo divided by 1,000,000 equals the branch, so codes
            ' carry the branch above the six low digits. Read Uncommitted lets the lookup run
            ' without waiting on locks held by other writers.
            Dim cmd As New SqlCommand("Set Transaction Isolation Level Read Uncommitted select top 1 EntNo from TrnTender where EntNo/1000000=@branch order by EntNo desc ", cn)
            cmd.Parameters.AddWithValue("@branch", If(Convert.ToString(branch), ""))
            Dim dr As String
            cn.Close()
            cn.Open()
            dr = Convert.ToString(cmd.ExecuteScalar)
            If dr = "" Then
                ' The first code for branch 3 is "3000001"; after that the highest code plus one,
                ' e.g. 3000041 gives 3000042.
                txtcode.Text = branch & "000001"
            Else
                txtcode.Text = Convert.ToInt32(dr) + 1
            End If
            cn.Close()
        Catch ex As Exception
            ' On any failure txtcode is emptied so an earlier number is not reused.
            txtcode.Text = ""
            MsgBox(ex.Message)
        End Try
        cn.Close()
    End Sub
    Private Sub SetTextBox1()
        ' Cell position and size are divided by 15 to convert to form units; e.g. CellLeft 1500
        ' puts the box 100 units right of the grid's left edge.
        txtset1.Left = MSF1.Left + (MSF1.CellLeft / 15)
        txtset1.Top = MSF1.Top + (MSF1.CellTop / 15)
        txtset1.Height = (MSF1.CellHeight / 15)
        txtset1.Width = (MSF1.CellWidth / 15)
        txtset1.Visible = True
        txtset1.Focus()
        txtset1.Text = MSF1.Text
        ' Selecting all text means the first key typed replaces the old cell value.
        SendKeys.Send("{home}+{end}")
    End Sub
    Private Sub txtset1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtset1.KeyPress
        ' The total restarts at zero on every key press and is rebuilt from all rows.
        Dim total As Double
        Dim amt As Double
        Try
            With MSF1
                ' Columns 1 and 2 pass keys through caps, leaving Backspace alone; columns 3 to 5
                ' pass them through onlynum.
                If .Col = 1 Or .Col = 2 Then If Not (e.KeyChar = ChrW(Keys.Back)) Then e.KeyChar = Chr(caps(Asc(e.KeyChar)))
                If .Col = 3 Or .Col = 4 Or .Col = 5 Then e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
                ' Enter commits the box text into the current cell before moving on.
                If Asc(e.KeyChar) = 13 Then
                    .Text = txtset1.Text
                    If .Col = 1 Then
                        ' An empty first column ends item entry and moves to the first lookup box
                        ' instead of advancing.
                        If txtset1.Text = "" Then
                            gridtxtpo1.Focus()
                        Else
                            .Col = 2
                            SetTextBox1()
                        End If
                    ElseIf .Col = 2 Then
                        .Col = 3
                        SetTextBox1()
                    ElseIf .Col = 3 Then
                        .Col = 4
                        SetTextBox1()
                    ElseIf .Col = 4 Then
                        ' Amount is column 3 times column 4, e.g. 4 and 12.5 give 50, written into
                        ' column 5 before that cell opens for editing. Val turns blank cells into
                        ' 0.
                        amt = Val(.TextMatrix(.Row, 3)) * Val(.TextMatrix(.Row, 4))
                        .TextMatrix(.Row, 5) = amt.ToString
                        .Col = 5
                        SetTextBox1()
                    ElseIf .Col = 5 Then
                        For Ctr As Integer = 1 To .Rows - 1
                            total = total + Val(.TextMatrix(Ctr, 5))
                        Next
                        Txttotamt.Text = Format(total, "0.00")
                        ' A new row is added only when Enter is pressed in the last row, so
                        ' editing earlier rows never grows the grid.
                        If .Row = .Rows - 1 Then .Rows = .Rows + 1
                        .Row = .Row + 1
                        .Col = 1
                        SetTextBox1()
                    End If
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Enter in the party box starts grid entry at column 1 of the current row.
    ''' </summary>
    Private Sub GridtxtPartyNm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtPartyNm.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF1.Col = 1
            txtset1.Visible = True
            SetTextBox1()
        End If
    End Sub
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The shared form settings are applied after InitializeComponent so the controls already
    ''' exist.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MainMod.frmset(Me)

    End Sub
    ''' <summary>
    ''' getorderno uses this form-level command; codegenerate declares its own local cmd instead.
    ''' </summary>
    Dim cmd As New SqlClient.SqlCommand
    Dim oldentno As String = ""
    Dim entno As String = ""
    Dim Pline As Integer = 0
    Dim ds As New DataSet
    Dim ds1 As New DataSet
    Private Sub txtOrderno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOrderno.KeyPress
        If Asc(e.KeyChar) = 13 Then DTPOrder.Focus()
    End Sub
    ''' <summary>
    ''' Recomputing here keeps the total correct when the user clicks away from a cell without
    ''' pressing Enter.
    ''' </summary>
    Private Sub txtset1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtset1.LostFocus
        txtset1.Visible = False
        Dim total As Double
        For Ctr As Integer = 1 To MSF1.Rows - 1
            total = total + Val(MSF1.TextMatrix(Ctr, 5))
        Next
        Txttotamt.Text = Format(total, "0.00")
    End Sub

    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        clr()
    End Sub

    Private Sub DTPOrder_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DTPOrder.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If Asc(e.KeyChar) = 13 Then
                ' Check_WorkOrder_Date sets datestate. Values 2, 0 or below fall through to the
                ' start date.
                Call Check_WorkOrder_Date()
                If datestate = 2 Then
                ElseIf datestate = 0 Then
                ElseIf datestate < 0 Then
                Else
                    ' Any other datestate sends focus back to the date. Outside EDIT mode the
                    ' message then stops here, so the cursor never reaches the start date. In EDIT
                    ' mode the date is accepted and focus continues below.
                    If DTPOrder.Enabled = True Then
                        DTPOrder.Focus()
                    Else
                        txtOrderno.Focus()
                    End If
                    If lblmode.Text = "EDIT" Then
                    Else
                        MsgBox("Enter Date is Less Than '" & lastdate & "' Work Order Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
                        Exit Sub
                    End If
                End If
            End If
            DTPStart.Focus()
        End If
    End Sub

    Private Sub DTPStart_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DTPStart.KeyPress
        If Asc(e.KeyChar) = 13 Then
            DTPEnd.Focus()
        End If
    End Sub

    Private Sub DTPEnd_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DTPEnd.KeyPress
        If Asc(e.KeyChar) = 13 Then
            TxtRefNo.Focus()
        End If
    End Sub

    Private Sub TxtRefNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRefNo.KeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtDepartment.Focus()
        End If
    End Sub

    Private Sub gridtxtDepartment_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtDepartment.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            GridtxtPartyNm.Focus()
        End If
    End Sub
End Class
End Namespace
