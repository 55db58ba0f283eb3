' Double-clicking a grid row loads the code in column 14 through builddata, then reads this
' branch's TrnIntimation rows and, when the shown series and number match one, sets c to True and
' shows a read-only message.
Imports System.Windows.Forms
Imports ADODB
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_MIN
    Inherits System.Windows.Forms.Form

    Private Sub MSF1_DblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSF1.DblClick
        oldcode = MSF1.TextMatrix(MSF1.Row, 14)
        ' An empty code exits before c is reset, so c keeps its earlier value.
        If MSF1.TextMatrix(MSF1.Row, 14) <> "" Then
            builddata(MSF1.TextMatrix(MSF1.Row, 14))
        Else
            Exit Sub
        End If
        c = False
        sql = "SELECT MinNo, Minseries FROM TrnIntimation where TrnIntimation.Branch=@Branch"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Branch", branchno.ToString)
        ' Closing first lets Open succeed even if cn was left open, since opening an already open
        ' SqlConnection throws.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader

        While (dr.Read())
            ' AndAlso stops early, so CDbl(txtminno.Text) runs only when the series matches and
            ' the number box holds a number.
            If (gridtxtseries.TextBox1.Text = dr.GetString(1) AndAlso IsNumeric(txtminno.Text) AndAlso CDbl(txtminno.Text) = dr.GetInt64(0)) Then
                c = True
                LBMessage.Text = "Received Quantity is Read Only !!"

                dr.Close()
                Exit Sub
            End If
        End While
        dr.Close()

    End Sub

End Class
End Namespace
