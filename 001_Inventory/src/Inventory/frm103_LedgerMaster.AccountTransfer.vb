Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class frm103_LedgerMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The name box takes the cursor once the screen is up: on the master menu to type a ledger name,
    ''' on the approve menu the list of ledgers to approve.
    ''' </summary>
    Private Sub frm103_LedgerMaster_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If MenuItm.Tag = "103" Then
            txtlegnme.Focus()
        Else
            lboxledger.Focus()
        End If
    End Sub

    Private Sub PanBtn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    ''' <summary>
    ''' Checked, the ledger name is looked up among the ledgers of all companies (SMS001) instead of
    ''' this company's: the typed name is looked up again in the chosen list.
    ''' </summary>
    Private Sub ChkAllType_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkAllType.CheckedChanged
        txtlegnme_TextChanged(txtlegnme, e)
        txtlegnme.Focus()
    End Sub

    ''' <summary>The approve screen lists the pending or the approved ledgers, as chosen.</summary>
    Private Sub cmbAPA_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAPA.SelectedIndexChanged
        fill()
    End Sub

    Private Sub cmbAPA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbAPA.KeyPress
        If Asc(e.KeyChar) = 13 Then lboxledger.Focus()
    End Sub

    ''' <summary>The purchase book's type (BL, PL, TR) is followed by the address, as for other account types.</summary>
    Private Sub cmbtype_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbtype.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = ""
            txtaddress1.Focus()
        End If
    End Sub

    Private Sub txtExpPercentage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtExpPercentage.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtExpPercentage))
        If Asc(e.KeyChar) = 13 Then tbc.Focus()
    End Sub

    ''' <summary>
    ''' Looks up an account of the transfer panel by name: its account number and code are filled,
    ''' or the name is refused. Returns whether it was found.
    ''' </summary>
    Private Function FindTransferAccount(ByVal name As gridtxt1, ByVal accno As gridtxt1, ByVal code As TextBox) As Boolean
        cmd = New SqlCommand("select AccNo, CdLed from MstLedger where LedNmE=@LedNmE", cn)
        cmd.Parameters.AddWithValue("@LedNmE", name.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        Dim found As Boolean = dr.Read
        If found Then
            accno.TextBox1.Text = Convert.ToString(dr.GetValue(0))
            code.Text = Convert.ToString(dr.GetValue(1))
            accno.gridvis()
        End If
        cn.Close()
        If Not found Then
            code.Text = ""
            MsgBox("Enter Name Is Not Match With DataBase", MsgBoxStyle.Information, MsgTitle)
        End If
        Return found
    End Function

    Private Sub GridtxtoldAccname_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtoldAccname.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            If GridtxtoldAccname.TextBox1.Text = "" Then
                MsgBox("Please Enter The Old Account Name !!", MsgBoxStyle.Information, MsgTitle)
            ElseIf FindTransferAccount(GridtxtoldAccname, GridtxtOldAccno, txtoldAcccode) Then
                GridtxtnewAccname.TextBox1.Focus()
            End If
        End If
    End Sub

    Private Sub GridtxtnewAccname_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtnewAccname.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            If GridtxtnewAccname.TextBox1.Text = "" Then
                MsgBox("Please Enter The New Account Name !!", MsgBoxStyle.Information, MsgTitle)
            ElseIf FindTransferAccount(GridtxtnewAccname, GridtxtnewAccno, txtnewAcccode) Then
                btnsaveitem.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Transfers the old account's documents and postings to the new account, in one transaction,
    ''' as the item master transfers an item: ledger postings, payments and receipts, purchase and
    ''' sale bills, purchase orders, MIN, GRN and bill-to-bill rows.
    ''' </summary>
    Private Sub btnsaveitem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsaveitem.Click
        If txtoldAcccode.Text = "" Or txtnewAcccode.Text = "" Then
            MsgBox("Please Enter The Old And New Account Name !!", MsgBoxStyle.Information, MsgTitle)
            Exit Sub
        End If
        If txtoldAcccode.Text = txtnewAcccode.Text Then
            MsgBox("Old And New Account Are Same !!", MsgBoxStyle.Information, MsgTitle)
            Exit Sub
        End If
        Dim updates() As String = { _
            "update TrnLedger set CdAcc=@NewCode where CdAcc=@OldCode", _
            "update TrnPayRec set CdAcc=@NewCode where CdAcc=@OldCode", _
            "update TrnPur set CdLed=@NewCode where CdLed=@OldCode", _
            "update TrnSale set CdLed=@NewCode where CdLed=@OldCode", _
            "update TrnPurchaseOrder set CdPartyNm=@NewCode where CdPartyNm=@OldCode", _
            "update TrnMIN set CdSupplier=@NewCode where CdSupplier=@OldCode", _
            "update TrnGRN set CdSupplier=@NewCode where CdSupplier=@OldCode", _
            "update TrnGrnJv set CdSupplier=@NewCode where CdSupplier=@OldCode", _
            "update TrnBilToBil set CdParty=@NewCode where CdParty=@OldCode"}
        Try
            If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
            Trans = ConCommit.BeginTransaction()
            CmdCommit.Connection = ConCommit
            CmdCommit.Transaction = Trans
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@NewCode", txtnewAcccode.Text)
            CmdCommit.Parameters.AddWithValue("@OldCode", txtoldAcccode.Text)
            For Each sql As String In updates
                CmdCommit.CommandText = sql
                CmdCommit.ExecuteNonQuery()
            Next
            Trans.Commit()
            MsgBox("Data Transfer Successfully!!", MsgBoxStyle.Information, MsgTitle)
            For Each g As gridtxt1 In New gridtxt1() {GridtxtoldAccname, GridtxtOldAccno, GridtxtnewAccname, GridtxtnewAccno}
                g.TextBox1.Text = ""
                g.gridvis()
            Next
            txtoldAcccode.Text = ""
            txtnewAcccode.Text = ""
        Catch ex As Exception
            If Trans IsNot Nothing AndAlso Trans.Connection IsNot Nothing Then Trans.Rollback()
            MsgBox("Data Not Transfered " & Chr(13) & ex.Message, MsgBoxStyle.Critical, MsgTitle)
        Finally
            CmdCommit.Parameters.Clear()
            CmdCommit.Transaction = Nothing
            ConCommit.Close()
        End Try
    End Sub
End Class
End Namespace
