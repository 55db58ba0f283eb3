' Sets the default from/to date range and checks the entry date against the latest closed
' gate-pass return. GatePass_date_check reads a GETPASS property flag, then compares the branch's
' newest closed return date with the date typed in msktextbox, leaving the result in the shared
' datestate and lastdate. The rest are grid, label and paint handlers.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_GetPassReturn
    Inherits System.Windows.Forms.Form

    Public Sub SetFromToDate()
        Dim mm As Long
        Dim yer() As String

        ' The server date and tokens 0 and 5 of accountye are each reduced to a number by the "#"
        ' format. If the server date falls in that span, the range runs from the first of the
        ' server month to today; otherwise it is the span itself.
        mm = VB6.Format(ServerDateTime, "#")
        yer = accountye.Split(" ")
        If mm >= VB6.Format(yer(0), "#") And mm <= VB6.Format(yer(5), "#") Then
            dtprickerfrom.Text = "01" & "/" & sermon & "/" & seryear
            dtpickerto.Text = VB6.Format(ServerDateTime, "dd/mm/yyyy")
        Else
            dtprickerfrom.Text = yer(0)
            dtpickerto.Text = yer(5)
        End If
    End Sub
    Private Sub gridtxtentno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtentno.TKeyPress
        ' Key code 13 is Enter.
        If Asc(e.KeyChar) = 13 Then

            filltextbox(gridtxtentno.TextBox1.Text)
            gridtxtentno.gridvis()

            ' Save and delete stay off after an entry is loaded.
            btnsave1.Enabled = False
            btndelete1.Enabled = False
        End If
    End Sub
    Private Sub Panel8_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub
    Sub GatePass_date_check()
        Dim flg As Integer
        Dim dt, dt1 As Date
        ' Closing, then reopening, the shared connection lets each new reader run on it.
        cn.Close()
        cn.Open()
        cmd = New SqlCommand("SELECT ProValN FROM MstProperty WHERE (ProNm = 'check_date') AND (ProForm = 'GETPASS')", cn)

        dr = cmd.ExecuteReader()
        If dr.Read() = True Then
            flg = Convert.ToInt32((dr.GetValue(0)))
            If flg = 1 Then
                cn.Close()
                cn.Open()
                cmd = New SqlCommand("SELECT TOP 1 GPDt FROM TrnGPR where IsEditDel='C' And Branchno=@branchno ORDER BY GPDt DESC", cn)
                cmd.Parameters.AddWithValue("@branchno", branchno.ToString)
                dr = cmd.ExecuteReader()
                If dr.Read() = True Then
                    dt = dr.GetDateTime(0).Date
                    dt1 = Convert.ToDateTime(msktextbox.Text).Date
                    lastdate = dr.GetDateTime(0).Date
                    ' Date.Compare gives -1, 0 or 1. For example, a last return on the 5th with an
                    ' entry on the 7th gives -1.
                    datestate = Date.Compare(dt, dt1)
                    cn.Close()
                Else
                    ' 2 means the date check does not apply.
                    datestate = 2
                End If
            Else
                datestate = 2
            End If
        End If
    End Sub
    Private Sub lblmode_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblmode.DoubleClick
        AllShow()
    End Sub
    Private Sub lblmode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblmode.Click
        AllHide()
    End Sub
    Private Sub Frm_GetPassReturn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
    Private Sub gridtxtitemname_TLostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridtxtitemname.TLostFocus
        gridtxtitemname.Visible = False
    End Sub
End Class
End Namespace
