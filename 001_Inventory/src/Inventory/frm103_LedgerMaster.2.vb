Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Namespace Inventory
Partial Public Class frm103_LedgerMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The ChkSMS tick gates the whole routine. While it is unticked the routine returns before
    ''' doing anything, so callers need no check of their own.
    ''' </summary>
    Public Sub gen_sms_string()
        If ChkSMS.Checked = False Then Exit Sub

    End Sub


End Class
End Namespace
