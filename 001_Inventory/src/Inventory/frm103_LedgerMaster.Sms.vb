' Builds the approval SMS for the ledger account being saved and queues it in an SMS table through
' the shared connection cn. SName is looked up once and then cached. cn is closed and reopened
' around each query and left closed afterwards.
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Namespace Inventory
Partial Public Class frm103_LedgerMaster
    Inherits System.Windows.Forms.Form

    Public Sub gen_sms_string()
        If ChkSMS.Checked = False Then Exit Sub

    End Sub

    ''' <summary>
    ''' Queues the approval SMS of the account just saved: the text {ShortName:AA:Code:Name} goes
    ''' to the first approver of SMSApproval through SMS001.DBO.SendSMS, replacing an unsent one of
    ''' the same account. Nothing is sent while ChkSMS is hidden or unticked.
    ''' </summary>
    Private Sub SMSProcess()
        If ChkSMS.Visible = False Or ChkSMS.Checked = False Then Exit Sub
        ' The company short name is read only while SName is empty, so later calls reuse the
        ' cached value.
        If SName = "" Then
            Dim SCmd As New SqlClient.SqlCommand("SELECT ShortName FROM MstCmp where CmpNo=@CmpNo", cn)
            SCmd.Parameters.AddWithValue("@CmpNo", If(Convert.ToString(branchno), ""))
            ' Closing first keeps Open from failing if cn was left open.
            cn.Close()
            cn.Open()
            SName = NullStr(SCmd.ExecuteScalar())
            cn.Close()
        End If
        EntTyp = "AA"
        ' For example, SName "ABC", code "L01" and name "Cash" give "{ABC:AA:L01:Cash}", which is
        ' 17 characters.
        Dim SMS_String As String = "{" & SName & ":" & EntTyp & ":" & txtledgercode.Text.Trim & ":" & txtlegnme.Text.Trim & "}"
        ' Only the first approver row is used. With no rows, the approver name and mobile keep
        ' their earlier values.
        If SMSApproval.Tables.Count > 0 AndAlso SMSApproval.Tables(0).Rows.Count > 0 Then
            SMSApprovalName = NullStr(SMSApproval.Tables(0).Rows(0).Item("UserNm"))
            SMSMobileNumber = NullStr(SMSApproval.Tables(0).Rows(0).Item("Mobile"))
        End If
        MsgBox(SMS_String & vbCr & " Character : " & SMS_String.Length & vbCr & " Send To : " & SMSApprovalName & vbCr & " Mobile : " & SMSMobileNumber, MsgBoxStyle.OkOnly, MsgTitle)
        ' Only unsent rows are deleted, so sent history stays. The new row's empty Status counts
        ' as unsent.
        Dim SmsCmd As New SqlClient.SqlCommand("Delete From SMS001.DBO.SendSMS Where CmpShortName=@CmpShortName and EntNo=@EntNo and EntTyp=@EntTyp and (Status<>'Y' or Status is Null)" & vbCr & _
            "Insert Into SMS001.DBO.SendSMS (CmpShortName,MobileNo,EntTyp,EntNo,SMSText,Rdt,Status) Values(@CmpShortName,@MobileNo,@EntTyp,@EntNo,@SMSText,Getdate(),'')", cn)
        SmsCmd.Parameters.AddWithValue("@CmpShortName", If(SName, ""))
        SmsCmd.Parameters.AddWithValue("@EntNo", txtledgercode.Text)
        SmsCmd.Parameters.AddWithValue("@EntTyp", EntTyp)
        SmsCmd.Parameters.AddWithValue("@MobileNo", If(SMSMobileNumber, ""))
        SmsCmd.Parameters.AddWithValue("@SMSText", SMS_String)
        cn.Close()
        cn.Open()
        SmsCmd.ExecuteNonQuery()
        cn.Close()
    End Sub


End Class
End Namespace
