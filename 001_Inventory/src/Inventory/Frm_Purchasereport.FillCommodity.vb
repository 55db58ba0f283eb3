' Reads the purchase commodity setting and resolves it to an mstid in mstgen. It then sets
' COMM_TYPE to the Entno of that commodity's MstComTax row with the latest EffDt, or to 0 if none
' exists; the shared cn, cmd, dr and MSTID fields carry state between the two queries.
Namespace Inventory
Partial Public Class Frm_Purchasereport
    Inherits System.Windows.Forms.Form

    Private Sub fillcommodity()
        Dim COMM_TYPES As String
        COMM_TYPES = Get_Property("COMMIDITY_TYPE", "PURCHASE", "0")
        cmd = New SqlClient.SqlCommand("select mstid, Name from mstgen where MStName = 'COMMODITY' AND NAME=@Name Order by Mstid ", cn)
        cmd.Parameters.AddWithValue("@Name", COMM_TYPES)
        cn.Open()
        dr = cmd.ExecuteReader
        ' Rows come ordered by Mstid, so MSTID ends as the largest match; with no match it keeps
        ' its earlier value.
        Do While dr.Read()
            MSTID = dr.Item(0)
        Loop
        cn.Close()

        sql = " Select Top 1 Entno FROM MstComTax  Where Mstid = " & MSTID & " Order By EffDt Desc "
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        If dr.Read Then
            COMM_TYPE = dr.GetInt32(0)
            dr.Close()
            cn.Close()
        Else
            COMM_TYPE = 0
            cn.Close()

        End If

    End Sub


    Private Sub chkchallno_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkchallno.CheckedChanged

    End Sub

End Class
End Namespace
