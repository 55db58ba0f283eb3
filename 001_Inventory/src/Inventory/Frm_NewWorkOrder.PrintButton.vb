' Sends the print button to Win_Print, and compares the picked order date with the branch's latest
' 'C' order date, storing the results in the shared lastdate and datestate.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_NewWorkOrder
	Inherits System.Windows.Forms.Form

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        Win_Print()
    End Sub

    Private Sub Check_WorkOrder_Date()
        ' Closing first lets Open succeed even if the shared connection was left open.
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand("SELECT TOP 1 OrderDt FROM TrnTender where IsEditDel='C' And Branchno=@branchno ORDER BY OrderDt desc", cn)
        cmd.Parameters.AddWithValue("@branchno", branchno.ToString)
        dr = cmd.ExecuteReader
        Try
        If dr.Read Then
            Dim lastOrderDate As Date = dr.GetDateTime(0).Date
            Dim orderDate As Date = Convert.ToDateTime(DTPOrder.Text).Date
            lastdate = dr.GetDateTime(0).Date
            ' Negative, zero or positive as the last date is before, equal to or after the picked
            ' date; 2 means no prior row.
            datestate = (DateTime.Compare(lastOrderDate, orderDate))
            cn.Close()
        Else
            datestate = 2
        End If
        Finally
            dr.Close()
            cn.Close()
        End Try
    End Sub

End Class
End Namespace
