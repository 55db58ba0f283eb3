' Records a general purchase bill by writing two balancing rows to TrnLedger. Load points the
' party lookup at approved ledgers and the purchase-head lookup at approved ledgers of AccTy 'PB',
' reads the user's rights and then calls clearform. clearform empties the fields and takes the
' next entry number. Save checks the input in a fixed order, turns both names into ledger codes
' through LedgerCode, and writes the rows in one transaction on ConCommit. It then clears the form
' for the next bill. Lookups use the shared connection cn, which is closed and reopened around
' each query.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
''' <summary>
''' General purchase entry (Account Entry, General Purchase Entry): a bill for goods or services
''' that are not stock items. It is posted to TrnLedger only, like the ledger side of a purchase
''' bill: the purchase head is debited and the party credited (ETyp 'GPur', DATA 'PUR'), under an
''' entry number of its own series.
''' </summary>
Public Class Frm_GeneralPurchaseEntry
    ''' <summary>
    ''' Filled by Get_Right in Load. Its Add flag enables the save button and is checked again at
    ''' the start of the save handler.
    ''' </summary>
    Dim URights As URR
    ''' <summary>
    ''' Shared by clearform and LedgerCode. Each call replaces it with a new command.
    ''' </summary>
    Dim cmd As SqlCommand

    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    Private Sub Frm_GeneralPurchaseEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        CenterForm(Me)
        ServerDate()
        GridtxtPartyNm.DbQuery = "SELECT Distinct MstLedger.LedNme FROM MstLedger where MstLedger.approve='1' Order By MstLedger.LedNme "
        GridtxtPartyNm.fieldnm = "LedNme"
        GridtxtPartyNm.TabNm = "MstLedger"
        GridtxtPartyNm.CheckValue = True
        GridtxtPurHead.DbQuery = "SELECT MstLedger.LedNme FROM MstLedger Where AccTy='PB' and MstLedger.approve='1' Order By MstLedger.LedNme"
        GridtxtPurHead.fieldnm = "LedNme"
        GridtxtPurHead.TabNm = "MstLedger"
        GridtxtPurHead.CheckValue = True
        Get_Right(UserCode, MDIParent1.GeneralPurchaseToolStripMenuItem.Tag, branch, 1, URights)
        Dim rpth As String = ""
        ' Each right held adds one letter. For example, only Add and View rights give "AV".
        If URights.Add = 1 Then rpth = rpth & "A"
        If URights.Edit = 1 Then rpth = rpth & "E"
        If URights.Del = 1 Then rpth = rpth & "D"
        If URights.Fshow = 1 Then rpth = rpth & "F"
        If URights.VEIW = 1 Then rpth = rpth & "V"
        If URights.Printing = 1 Then rpth = rpth & "P"
        LblRight.Text = rpth
        clearform()
    End Sub

    ''' <summary>Empties the form and takes the next entry number of this branch's series.</summary>
    Private Sub clearform()
        txtbillno.Text = ""
        GridtxtPartyNm.TextBox1.Text = ""
        GridtxtPartyNm.gridvis()
        GridtxtPurHead.TextBox1.Text = ""
        GridtxtPurHead.gridvis()
        txtamount.Text = ""
        txtremarks.Text = ""
        dtpbilldt.Value = CDate(ServerDateTime).Date
        ' The branch forms the leading digits of each entry number, and integer division by
        ' 1,000,000 recovers it. If branch 3's highest number is 3000041, the next is 3000042.
        cmd = New SqlCommand("select max(convert(bigint, Entno)) from TrnLedger where ETyp='GPur' and convert(bigint, Entno)/1000000=@branch", cn)
        cmd.Parameters.AddWithValue("@branch", Convert.ToString(branch))
        ' Closing first lets Open succeed even if an earlier step left cn open.
        cn.Close()
        cn.Open()
        Dim last As Object = cmd.ExecuteScalar
        cn.Close()
        ' MAX finds no GPur rows for this branch and returns NULL, so the series starts at the
        ' branch followed by 000001. For branch 3 that is 3000001.
        If last Is Nothing OrElse IsDBNull(last) Then
            txtcode.Text = branch & "000001"
        Else
            txtcode.Text = Convert.ToString(Convert.ToInt64(last) + 1)
        End If
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        txtbillno.Focus()
    End Sub

    ''' <summary>The CdLed of a ledger name, or -1 when there is none.</summary>
    Private Function LedgerCode(ByVal name As String) As Long
        ' ExecuteScalar returns the first column of the first row. If several ledgers share the
        ' name, only one code is used.
        cmd = New SqlCommand("select CdLed from MstLedger where LedNme=@LedNme", cn)
        cmd.Parameters.AddWithValue("@LedNme", name)
        cn.Close()
        cn.Open()
        Dim v As Object = cmd.ExecuteScalar
        cn.Close()
        If v Is Nothing OrElse IsDBNull(v) Then Return -1
        Return Convert.ToInt64(v)
    End Function

    Private Sub txtamount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtamount.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtamount))
    End Sub

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' Each failed check shows a message, focuses the field concerned and writes nothing.
        If URights.Add = 0 Then Exit Sub
        If ChkMonthEnd("Purchase", dtpbilldt.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        End If
        If txtbillno.Text.Trim = "" Then
            MsgBox("Enter The Bill No !!", MsgBoxStyle.OkOnly, MsgTitle)
            txtbillno.Focus()
            Exit Sub
        End If
        Dim party As Long = LedgerCode(GridtxtPartyNm.TextBox1.Text)
        If party < 0 Then
            MsgBox("Enter The Party Name !!", MsgBoxStyle.OkOnly, MsgTitle)
            GridtxtPartyNm.TextBox1.Focus()
            Exit Sub
        End If
        Dim head As Long = LedgerCode(GridtxtPurHead.TextBox1.Text)
        If head < 0 Then
            MsgBox("Enter The Purchase Head !!", MsgBoxStyle.OkOnly, MsgTitle)
            GridtxtPurHead.TextBox1.Focus()
            Exit Sub
        End If
        ' Val reads only a leading number, so text such as "abc" gives 0 and is refused.
        If Val(txtamount.Text) <= 0 Then
            MsgBox("Enter The Amount !!", MsgBoxStyle.OkOnly, MsgTitle)
            txtamount.Focus()
            Exit Sub
        End If
        ' Both rows go through ConCommit inside one transaction, so either both are stored or
        ' neither is.
        If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
        Trans = ConCommit.BeginTransaction
        Try
            CmdCommit.Connection = ConCommit
            CmdCommit.Transaction = Trans
            ' Serial 1 debits the purchase head and refers to the party. Serial 2 credits the
            ' party and refers to the head. For an amount of 5000, the rows are Dr 5000/Cr 0 and
            ' Dr 0/Cr 5000.
            For serial As Integer = 1 To 2
                CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) " & _
                    "values(@EntNo,'GPur',@Serial,@BillNo,@LedDt,@CdAcc,@CdRef,@DrAmt,@CrAmt,'','',Null,'0',@LedDesc,'PUR')"
                ' CmdCommit is reused on each pass, so the parameters from the previous pass are
                ' removed before the same names are added again.
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                CmdCommit.Parameters.AddWithValue("@Serial", serial.ToString)
                CmdCommit.Parameters.AddWithValue("@BillNo", txtbillno.Text.Trim)
                CmdCommit.Parameters.AddWithValue("@LedDt", VB6.Format(dtpbilldt.Value, "dd/mmm/yyyy"))
                CmdCommit.Parameters.AddWithValue("@CdAcc", If(serial = 1, head, party))
                CmdCommit.Parameters.AddWithValue("@CdRef", If(serial = 1, party, head))
                CmdCommit.Parameters.AddWithValue("@DrAmt", If(serial = 1, Val(txtamount.Text), 0))
                CmdCommit.Parameters.AddWithValue("@CrAmt", If(serial = 1, 0, Val(txtamount.Text)))
                CmdCommit.Parameters.AddWithValue("@LedDesc", txtremarks.Text.Trim)
                CmdCommit.ExecuteNonQuery()
            Next
            ' An exception from InsertLog also reaches the Catch, which rolls back both rows.
            InsertLog("General Purchase", txtbillno.Text.Trim, txtcode.Text, 0, "C")
            Trans.Commit()
            CmdCommit.Parameters.Clear()
            ConCommit.Close()
        Catch ex As Exception
            ' Exit Sub leaves the entered values on the form so the user can retry.
            Trans.Rollback()
            ConCommit.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical, MsgTitle)
            Exit Sub
        End Try
        MsgBox("Record Is Successfully Inserted !!", MsgBoxStyle.OkOnly, MsgTitle)
        ' The next number is read after this commit, so it comes after the entry just saved.
        clearform()
    End Sub

    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        clearform()
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub Frm_GeneralPurchaseEntry_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub
End Class
End Namespace
